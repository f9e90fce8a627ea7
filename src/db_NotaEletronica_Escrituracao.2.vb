' Backs a Windows form for recording electronic-invoice tax entries. It fills the form's combos
' and boxes from SQL Server, keeps a grid of tax items, recalculates their correction, fine and
' interest, and saves, reloads, marks as deleted or revises entries together with their ledger
' rows. Commands run on the shared connection conn, which is opened only when closed and closed
' right after; data adapters open and close it on their own. The item grid is the working copy of
' an entry: AdicionaItem and CarregaItens fill it, AtualizaValores and SomarGrid recompute it, and
' GravaItens writes it for Gravar and atualiza_escrituracao. Many functions report failure with
' the string "Erro" and success with an empty string.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class db_NotaEletronica_Escrituracao
    ''' <summary>
    ''' Helper for the correction, fine and interest calculations and the ledger writes used by
    ''' AtualizaValores, GravaItensSeq and atualiza_escrituracao.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Blanks the five address boxes. A later lookup that finds no row, or hits a null column, then
    ''' leaves nothing from the previous contributor on screen.
    ''' </summary>
    Public Sub LimparDadosContribuinte()
        Frm_NotaEletronica_Escrituracao.TxtEndereco.Text = ""
        Frm_NotaEletronica_Escrituracao.TxtBairro.Text = ""
        Frm_NotaEletronica_Escrituracao.TxtCep.Text = ""
        Frm_NotaEletronica_Escrituracao.txtCidade.Text = ""
        Frm_NotaEletronica_Escrituracao.txtUF.Text = ""
    End Sub
    ''' <summary>
    ''' Removes a guide's ledger entries under sistema 88 in two steps. The first step deletes the
    ''' tb_cadastro_financeiro_seq rows matched to the contributor's ledger rows on all seven key
    ''' columns. The second deletes those ledger rows. The detail rows go first because their delete
    ''' finds them through the join with the parent rows, which would already be gone in the
    ''' opposite order.
    ''' </summary>
    Public Sub DeletaFinanSeq(contribuinte As Double, numero_guia As Double)
        Dim cmdSQLSeq As SqlCommand
        cmdSQLSeq = New SqlCommand("", conn)
        cmdSQLSeq.Dispose()

        cmdSQLSeq.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON(finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida)  WHERE finan.contribuinte=@contribuinte and finan.seqsistema = @seqsistema and finan.sistema=88"
        cmdSQLSeq.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = numero_guia
        cmdSQLSeq.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        cmdSQLSeq.Connection = conn
        If conn.State = 0 Then conn.Open()
        cmdSQLSeq.ExecuteNonQuery()
        conn.Close()
        cmdSQLSeq.Dispose()
        ' The same command still holds the first two parameters, so this statement binds its
        ' values under new names. Reusing @contribuinte or @seqsistema would declare the same
        ' variable twice when the batch is sent.
        cmdSQLSeq.CommandText = "DELETE from tb_cadastro_financeiro  WHERE contribuinte=@contribuinte1 and seqsistema = @seqsistema1 and  sistema=88"
        cmdSQLSeq.Parameters.Add("@seqsistema1", SqlDbType.BigInt).Value = numero_guia
        cmdSQLSeq.Parameters.Add("@contribuinte1", SqlDbType.BigInt).Value = contribuinte
        cmdSQLSeq.Connection = conn
        If conn.State = 0 Then conn.Open()
        cmdSQLSeq.ExecuteNonQuery()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Marks an entry as deleted instead of removing it, stamping the current time and the user in
    ''' WkCodUsuario. VerificaChave and AlimentaGrid only see rows whose data_exclusao is null. A
    ''' marked entry therefore stops blocking its note number and drops out of the consult grid.
    ''' </summary>
    Public Sub ExclusaoGuia(ByVal id As Double)
        Dim cmdSQLAtualizaData As New SqlCommand("", conn)
        cmdSQLAtualizaData.CommandText = "UPDATE tb_notaeletronica_escrituracao SET data_exclusao = @data_exclusao,usuario_exclusao=@usuario_exclusao WHERE id = " & id
        cmdSQLAtualizaData.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        cmdSQLAtualizaData.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = 0 Then conn.Open()
        cmdSQLAtualizaData.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Counts the guide's ledger rows under sistema 88 that already carry a payment or a
    ''' debt-registration date. The count is returned as is, so zero means neither has happened yet.
    ''' </summary>
    Public Function VerificaPagamento(contribuinte As Double, numero_guia As Double, ano As Integer, mes As Integer)
        Dim cmdSQLPagamento As New SqlCommand("", conn)
        cmdSQLPagamento.CommandText = "Select count(*) from tb_cadastro_financeiro where seqsistema = @numero_guia AND sistema = 88 and (not pagamento is null or not data_inscricao_divida is null)"
        cmdSQLPagamento.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        cmdSQLPagamento.Connection = conn
        If conn.State = 0 Then conn.Open()
        Dim numero_Pagamento As Integer = cmdSQLPagamento.ExecuteScalar
        conn.Close()
        Return numero_Pagamento
    End Function
    ''' <summary>
    ''' Binds CmbContribuinte to the contributors not marked as excluded, sorted by name. The combo
    ''' shows nome and yields codigo as SelectedValue. A failed query is swallowed and the combo
    ''' keeps whatever it held before.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Dim da As SqlDataAdapter, ds As DataSet
        Try

            da = New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            ds = New DataSet
            da.Fill(ds)
            Frm_NotaEletronica_Escrituracao.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            Frm_NotaEletronica_Escrituracao.CmbContribuinte.DisplayMember = "nome"
            Frm_NotaEletronica_Escrituracao.CmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the same list as AlimentaContribuinte into its own DataSet for the consult combo. Each
    ''' combo therefore binds to a separate view, and its selection is not tied to the other's.
    ''' </summary>
    Public Sub AlimentaContribuinteCons()
        Dim da As SqlDataAdapter, ds As DataSet
        Try

            da = New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            ds = New DataSet
            da.Fill(ds)
            Frm_NotaEletronica_Escrituracao.CmbContribuinteCons.DataSource = ds.Tables(0).DefaultView
            Frm_NotaEletronica_Escrituracao.CmbContribuinteCons.DisplayMember = "nome"
            Frm_NotaEletronica_Escrituracao.CmbContribuinteCons.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills the address boxes for one contributor. Returns an empty string on success, or "Erro"
    ''' when the lookup fails. The inner joins drop a contributor whose city or state has no match;
    ''' Rows(0) then throws and the boxes stay cleared. The code reads the columns in lower case
    ''' while the query spells them EstadoSigla and CidNome. DataRow lookup falls back to a
    ''' case-insensitive match, so both spellings find the column.
    ''' </summary>
    Public Function BuscaContribuinte(Contribuinte As Integer)
        Try
            LimparDadosContribuinte()
            Dim ds As New DataSet
            Dim adp As SqlDataAdapter
            adp = New SqlDataAdapter("SELECT tb_contribuinte.codigo,tb_contribuinte.nome,tb_contribuinte.cpf,tb_contribuinte.cnpj,tb_contribuinte.logradouro,tb_contribuinte.numero,tb_contribuinte.bairro,tb_estados.EstadoSigla,tb_cidades.CidNome,tb_contribuinte.cep FROM tb_contribuinte INNER JOIN tb_cidades ON tb_contribuinte.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_contribuinte.uf = tb_estados.EstadoID where tb_contribuinte.codigo = @contribuinte", conn)
            adp.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            adp.Fill(ds)

            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("logradouro")) Then
                    Frm_NotaEletronica_Escrituracao.TxtEndereco.Text = .Item("logradouro").ToString
                End If
                If Not IsDBNull(.Item("bairro")) Then
                    Frm_NotaEletronica_Escrituracao.TxtBairro.Text = .Item("bairro").ToString
                End If
                If Not IsDBNull(.Item("estadosigla")) Then
                    Frm_NotaEletronica_Escrituracao.txtUF.Text = .Item("estadosigla").ToString
                End If
                If Not IsDBNull(.Item("cidnome")) Then
                    Frm_NotaEletronica_Escrituracao.txtCidade.Text = .Item("cidnome").ToString
                End If
                If Not IsDBNull(.Item("cep")) Then
                    Frm_NotaEletronica_Escrituracao.TxtCep.Text = .Item("cep").ToString
                End If
            End With
            BuscaContribuinte = ""

        Catch ex As Exception
            BuscaContribuinte = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Regenerates a guide's ledger detail rows from its saved items, with one
    ''' GravarFinanceiroSeqParcelamento call per row of tb_notaeletronica_escrituracao_trib. Each
    ''' call gets sistema 88, parcel 1, the item's tax code, its updated value, correction, fine and
    ''' interest, and the year and month of recolhimento_anterior; a March date gives mes 3. The
    ''' result is what the last call returned, an empty string when the guide has no items, or
    ''' "Erro" if anything throws. The items must already be in the table.
    ''' </summary>
    Public Function GravaItensSeq(numero_guia As Integer, vencimento As Date, recolhimento_anterior As Date)
        Dim nossonumero As String = ""
        Dim dtsitens As New DataSet
        Dim dtaitens As SqlDataAdapter
        Try
            dtaitens = New SqlDataAdapter("Select * from tb_notaeletronica_escrituracao_trib where id_escrituracao = @numero_guia", conn)
            dtaitens.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia
            dtaitens.Fill(dtsitens)
            For Each dr As DataRow In dtsitens.Tables(0).Rows
                nossonumero = objGeral.GravarFinanceiroSeqParcelamento(88, numero_guia, Year(recolhimento_anterior), Month(recolhimento_anterior), 1, 0, 0, dr("tributo").ToString, dr("valor_atualizado").ToString, vencimento, dr("correcao").ToString, dr("multa").ToString, dr("juros").ToString, 0, 0)
            Next
            Return nossonumero
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Lists the taxes of exercise WkExercicio under sistema 88. Each entry shows code, dash and
    ''' description in the alias coluna12, with the code as value. CAST to varchar without a length
    ''' yields at most 30 characters, so a longer label is cut in the combo.
    ''' </summary>
    Public Sub AlimentaTributo()
        Dim da As SqlDataAdapter, ds As DataSet

        Try
            da = New SqlDataAdapter("SELECT  tributo,(cast(tributo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12   FROM tb_tributos where exercicio = " & WkExercicio & " and  sistema = 88 order by descricao", conn)
            ds = New DataSet
            da.Fill(ds)
            Frm_NotaEletronica_Escrituracao.CmbTributo.DataSource = ds.Tables(0).DefaultView
            Frm_NotaEletronica_Escrituracao.CmbTributo.DisplayMember = "coluna12"
            Frm_NotaEletronica_Escrituracao.CmbTributo.ValueMember = "tributo"

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Resets the value, base and rate boxes before BuscaTributo fills the value, so a tax that is
    ''' not found shows zeros.
    ''' </summary>
    Public Sub LimparDadosTributo()
        With Frm_NotaEletronica_Escrituracao
            .TxtValor.Text = "0,00"
            .txtValorBase.Text = "0.00"
            .txtAliquota.Text = "0.00"
        End With
    End Sub
    ''' <summary>
    ''' Empties the tax-entry inputs between items. Unlike LimparDadosTributo, it leaves the value,
    ''' base and rate boxes untouched.
    ''' </summary>
    Public Sub LimparTributo()
        With Frm_NotaEletronica_Escrituracao
            .TxtTributo.Text = ""
            .CmbTributo.SelectedValue = -1
        End With
    End Sub
    ''' <summary>
    ''' Puts the tb_tributos value of the given tax for WkExercicio into TxtValor and returns an
    ''' empty string. If the code is missing from that exercise, Rows(0) throws and the result is
    ''' "Erro". In that case, and when the value is null, the box keeps the zero set by
    ''' LimparDadosTributo.
    ''' </summary>
    Public Function BuscaTributo(Tributo As Integer)
        Try
            LimparDadosTributo()
            Dim ds As New DataSet
            Dim adp As SqlDataAdapter
            adp = New SqlDataAdapter("Select * from tb_tributos where exercicio = @exercicio and sistema = 88 and tributo = @tributo", conn)
            adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            adp.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            adp.Fill(ds)

            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("valor")) Then
                    Frm_NotaEletronica_Escrituracao.TxtValor.Text = .Item("valor").ToString
                End If
            End With
            BuscaTributo = ""

        Catch ex As Exception
            BuscaTributo = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Fills the same five address boxes as BuscaContribuinte from a wider contributor query, but
    ''' returns nothing. The caller therefore cannot tell a found contributor from a missing one.
    ''' The boxes are cleared after the query runs and before the row is read.
    ''' </summary>
    Public Sub AlimentaDadosCadFiscal(codigo As Integer)
        Try
            Dim dstCadFiscal As New DataSet
            Dim dtaCadFiscal As SqlDataAdapter
            dtaCadFiscal = New SqlDataAdapter("SELECT dbo.tb_contribuinte.codigo,dbo.tb_contribuinte.nome,dbo.tb_contribuinte.cpf,dbo.tb_contribuinte.rg,dbo.tb_contribuinte.cnpj,dbo.tb_contribuinte.logradouro,dbo.tb_contribuinte.numero,dbo.tb_contribuinte.bairro,dbo.tb_contribuinte.complemento,dbo.tb_contribuinte.cep,dbo.tb_contribuinte.tel_residencial,dbo.tb_contribuinte.tel_comercial,dbo.tb_contribuinte.celular,dbo.tb_contribuinte.estadocivil,dbo.tb_contribuinte.nacionalidade,dbo.tb_contribuinte.pessoa,dbo.tb_contribuinte.sexo,dbo.tb_contribuinte.email,dbo.tb_cidades.CidNome,dbo.tb_estados.EstadoSigla FROM dbo.tb_contribuinte INNER JOIN dbo.tb_cidades ON dbo.tb_contribuinte.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_estados ON dbo.tb_contribuinte.uf = dbo.tb_estados.EstadoID WHERE dbo.tb_contribuinte.codigo = @codigo", conn)
            dtaCadFiscal.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            dtaCadFiscal.Fill(dstCadFiscal)

            LimparDadosContribuinte()
            Dim linha As DataRow = dstCadFiscal.Tables(0).Rows(0)
            With Frm_NotaEletronica_Escrituracao
                ' A null column shows as empty text. When no row matches, the fields stay cleared
                ' and the error is swallowed.
                .TxtEndereco.Text = linha.Item("Logradouro").ToString
                .TxtBairro.Text = linha.Item("bairro").ToString
                .txtCidade.Text = linha.Item("CidNome").ToString
                .txtUF.Text = linha.Item("EstadoSigla").ToString
                .TxtCep.Text = linha.Item("cep").ToString
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Saves a new entry: inserts the header row, reads its generated id, writes the grid items
    ''' under that id with GravaItens, and returns the id. On any failure it returns "Erro" instead,
    ''' so the result is an Integer on success and a String otherwise.
    ''' </summary>
    Public Function Gravar(tipo As String, contribuinte As Integer, data_emissao As Date, numero_nota As String, serie_nf As String, valor_total_nota As Decimal, valor_total_iss As Decimal, correcao_iss As Decimal, multa_iss As Decimal, juros_iss As Decimal, data_recolhimento As Date, valor_recolher As Decimal, observacoes As String, usuario As Integer, data_geracao As DateTime, cpfcnpj1 As String, nome As String, vencimento As Date)
        Dim cmdSQL As New SqlCommand("", conn)
        Dim wkIDEscrituracao As Integer = 0
        Try

            cmdSQL.CommandText = "INSERT INTO tb_notaeletronica_escrituracao(tipo,contribuinte, data_emissao, numero_nota, serie_nf, valor_total_nota, valor_total_iss, correcao_iss, multa_iss, juros_iss, data_recolhimento, valor_recolher, observacoes, usuario, data_geracao,cpfcnpj1,nome,vencimento) values (@tipo,@contribuinte, @data_emissao, @numero_nota, @serie_nf, @valor_total_nota, @valor_total_iss, @correcao_iss, @multa_iss, @juros_iss, @data_recolhimento, @valor_recolher, @observacoes, @usuario, @data_geracao,@cpfcnpj1,@nome,@vencimento)"
            cmdSQL.Parameters.Add("@tipo", SqlDbType.VarChar, 10).Value = tipo
            cmdSQL.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmdSQL.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
            cmdSQL.Parameters.Add("@numero_nota", SqlDbType.VarChar, 15).Value = numero_nota
            cmdSQL.Parameters.Add("@serie_nf", SqlDbType.VarChar, 10).Value = serie_nf
            cmdSQL.Parameters.Add("@valor_total_nota", SqlDbType.Decimal).Value = valor_total_nota
            cmdSQL.Parameters.Add("@valor_total_iss", SqlDbType.Decimal).Value = valor_total_iss
            cmdSQL.Parameters.Add("@correcao_iss", SqlDbType.Decimal).Value = correcao_iss
            cmdSQL.Parameters.Add("@multa_iss", SqlDbType.Decimal).Value = multa_iss
            cmdSQL.Parameters.Add("@juros_iss", SqlDbType.Decimal).Value = juros_iss
            cmdSQL.Parameters.Add("@data_recolhimento", SqlDbType.Date).Value = data_recolhimento
            cmdSQL.Parameters.Add("@valor_recolher", SqlDbType.Decimal).Value = valor_recolher
            cmdSQL.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
            cmdSQL.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            cmdSQL.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = data_geracao
            cmdSQL.Parameters.Add("@cpfcnpj1", SqlDbType.VarChar, 14).Value = cpfcnpj1
            cmdSQL.Parameters.Add("@nome", SqlDbType.VarChar, 255).Value = nome
            cmdSQL.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento

            If conn.State = 0 Then conn.Open()
            ' ExecuteNonQuery gives the affected-row count, 1 for a successful insert. Only after
            ' that is the variable replaced by the new id.
            wkIDEscrituracao = cmdSQL.ExecuteNonQuery
            ' fIdentity must run here, before conn.Close, because @@IDENTITY belongs to the
            ' connection's session. After a close and reopen, the value from this insert is no
            ' longer guaranteed.
            If wkIDEscrituracao > 0 Then wkIDEscrituracao = fIdentity()
            conn.Close()
            ' Items are written only after the header id is known, and each item row carries that
            ' id.
            GravaItens(wkIDEscrituracao)
            Return wkIDEscrituracao

        Catch ex As Exception
            ' The header and any items already saved are removed, so no partial entry remains.
            Try
                If wkIDEscrituracao > 0 Then DeletaRegistro(wkIDEscrituracao)
            Catch
            End Try
            Return "Erro"
        End Try
    End Function
    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim TaId As SqlDataAdapter
            TaId = New SqlDataAdapter("Select @@IDENTITY", conn) 'pega o ultimo numero do identity
            TaId.Fill(ds)
            Return (Int32.Parse(ds.Tables(0).Rows(0).Item(0).ToString))
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Inserts one tb_notaeletronica_escrituracao_trib row per grid row, all under IDEscrituracao.
    ''' The VALUES list names no columns, so its nine values must follow the table's column order.
    ''' Cells are read by the grid column names. The connection is opened and closed around each
    ''' row. An exception stops the loop and leaves the earlier rows saved.
    ''' </summary>
    Public Sub GravaItens(IDEscrituracao As Integer)
        For Each dgvl As DataGridViewRow In Frm_NotaEletronica_Escrituracao.GridItens.Rows
            Dim cmdSQL As SqlCommand
            cmdSQL = New SqlCommand("", conn)
            cmdSQL.CommandText = "INSERT INTO tb_notaeletronica_escrituracao_trib values(@id_escrituracao, @tributo, @valor_base, @aliquota, @valor, @correcao, @multa, @juros, @valor_atualizado)"
            cmdSQL.Parameters.Add("@id_escrituracao", SqlDbType.Int).Value = IDEscrituracao
            cmdSQL.Parameters.Add("@tributo", SqlDbType.Int).Value = dgvl.Cells("tributo").Value
            cmdSQL.Parameters.Add("@valor_base", SqlDbType.Decimal).Value = dgvl.Cells("valor_base").Value
            cmdSQL.Parameters.Add("@aliquota", SqlDbType.Decimal).Value = dgvl.Cells("aliquota").Value
            cmdSQL.Parameters.Add("@valor", SqlDbType.Decimal).Value = dgvl.Cells("valor").Value
            cmdSQL.Parameters.Add("@correcao", SqlDbType.Decimal).Value = dgvl.Cells("correcao").Value
            cmdSQL.Parameters.Add("@multa", SqlDbType.Decimal).Value = dgvl.Cells("multa").Value
            cmdSQL.Parameters.Add("@juros", SqlDbType.Decimal).Value = dgvl.Cells("juros").Value
            cmdSQL.Parameters.Add("@valor_atualizado", SqlDbType.Decimal).Value = dgvl.Cells("valor_atualizado").Value

            If conn.State = 0 Then conn.Open()
            cmdSQL.ExecuteNonQuery()
            cmdSQL = Nothing
            conn.Close()
        Next
    End Sub
    ''' <summary>
    ''' Physically removes an entry: first the header by id, then its items by id_escrituracao, both
    ''' on one opened connection. Gravar calls it to undo a failed save, whereas ExclusaoGuia only
    ''' marks rows.
    ''' </summary>
    Public Sub DeletaRegistro(IDEscrituracao As Integer)
        Dim cmdSQL As New SqlCommand("", conn)

        cmdSQL.Connection = conn
        If conn.State = 0 Then conn.Open()
        cmdSQL.CommandText = "delete from tb_notaeletronica_escrituracao WHERE id = " & IDEscrituracao
        cmdSQL.ExecuteNonQuery()

        cmdSQL.CommandText = "delete from tb_notaeletronica_escrituracao_trib WHERE id_escrituracao = " & IDEscrituracao
        cmdSQL.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the item grid from an entry's saved rows. Cells are added by position, so their
    ''' order must match the grid's columns: code, description, base, rate, value, correction, fine,
    ''' interest, updated value. GravaItens, AtualizaValores and SomarGrid read those columns by
    ''' name. Values are stored as strings, so the arithmetic in AtualizaValores and SomarGrid
    ''' relies on late-bound conversion.
    ''' </summary>
    Public Sub CarregaItens(IDEscrituracao As Integer)
        Dim ItensDs As New DataSet
        Dim ItensAd As SqlDataAdapter

        ItensAd = New SqlDataAdapter("Select * from tb_notaeletronica_escrituracao_trib where id_escrituracao = @id_escrituracao", conn)
        ItensAd.SelectCommand.Parameters.Add("@id_escrituracao", SqlDbType.Int).Value = IDEscrituracao
        ItensAd.Fill(ItensDs)

        Frm_NotaEletronica_Escrituracao.GridItens.Rows.Clear()
        For Each dr As DataRow In ItensDs.Tables(0).Rows
            Dim dgvl As New DataGridViewRow
            Dim Coluna1 As New DataGridViewTextBoxCell
            Coluna1.Value = dr("tributo").ToString
            dgvl.Cells.Add(Coluna1)
            Coluna1 = Nothing

            Dim Coluna2 As New DataGridViewTextBoxCell
            ' The description comes from the current exercise WkExercicio, not from the entry's
            ' own year. A code absent from that exercise shows an empty description.
            Coluna2.Value = BuscaNomeTributo(dr("tributo"), WkExercicio)
            dgvl.Cells.Add(Coluna2)
            Coluna2 = Nothing

            Dim Coluna3 As New DataGridViewTextBoxCell
            Coluna3.Value = dr("valor_base").ToString
            dgvl.Cells.Add(Coluna3)
            Coluna3 = Nothing

            Dim Coluna4 As New DataGridViewTextBoxCell
            Coluna4.Value = dr("aliquota").ToString
            dgvl.Cells.Add(Coluna4)
            Coluna4 = Nothing

            Dim Coluna5 As New DataGridViewTextBoxCell
            Coluna5.Value = dr("valor").ToString
            dgvl.Cells.Add(Coluna5)
            Coluna5 = Nothing

            Dim Coluna6 As New DataGridViewTextBoxCell
            Coluna6.Value = dr("correcao").ToString
            dgvl.Cells.Add(Coluna6)
            Coluna6 = Nothing

            Dim Coluna7 As New DataGridViewTextBoxCell
            Coluna7.Value = dr("multa").ToString
            dgvl.Cells.Add(Coluna7)
            Coluna7 = Nothing

            Dim Coluna8 As New DataGridViewTextBoxCell
            Coluna8.Value = dr("juros").ToString
            dgvl.Cells.Add(Coluna8)
            Coluna8 = Nothing

            Dim Coluna9 As New DataGridViewTextBoxCell
            Coluna9.Value = dr("valor_atualizado").ToString
            dgvl.Cells.Add(Coluna9)
            Coluna9 = Nothing

            Frm_NotaEletronica_Escrituracao.GridItens.Rows.Add(dgvl)
            dgvl = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Recalculates correction, fine and interest for every grid item, comparing payment date data
    ''' with due date vencimento, and writes the results into each row. It then refreshes the totals
    ''' through SomarGrid. Returns an empty string, or "Erro" if a calculation or cell conversion
    ''' throws; rows processed before the error keep their new values.
    ''' </summary>
    Public Function AtualizaValores(data As Date, vencimento As Date)
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim total As Decimal = 0
        Dim meses As Integer = 0
        Dim wkOriginal As Decimal = 0
        Dim wkVenc As String = ""
        Dim data_vigor As Date = data
        Try
            For Each dgvl As DataGridViewRow In Frm_NotaEletronica_Escrituracao.GridItens.Rows
                ' Charges are computed only when payment is late, the code is not "99" and the
                ' value is positive. A row with value 100 paid after vencimento takes this branch.
                ' The same row paid on or before vencimento takes the Else branch.
                If data_vigor > vencimento And dgvl.Cells("tributo").Value <> "99" And dgvl.Cells("valor").Value > 0 Then

                    wkOriginal = dgvl.Cells("valor").Value
                    correcao = objGeral.CalculaCorrecao(vencimento, data_vigor, wkOriginal)

                    ' The fine is computed on value plus correction. If CalculaCorrecao returns 2
                    ' for a value of 100, the fine base is 102.
                    total = wkOriginal + correcao

                    ' The count passed on as meses is in days. A due date on the 10th and payment
                    ' on the 13th of the same month give 3.
                    meses = DateDiff(DateInterval.Day, vencimento, data_vigor)

                    ' A payment at most two days late, on a due date that falls on Sunday (Weekday
                    ' 1) or Saturday (Weekday 7), passes a count of 0. Due on a Saturday and paid
                    ' the following Monday gives 2 days, which becomes 0.
                    If meses <= 2 Then
                        Select Case (Weekday(vencimento))
                            Case 1, 7
                                meses = 0
                        End Select
                    End If
                    multa = objGeral.CalculaMulta(vencimento, data_vigor, total, meses, wkVenc, 0, wkOriginal)
                    total += multa
                    ' The first character of WkAcumulaMulta chooses the interest base. Take value
                    ' 100, correction 2 and fine 10.20. With "1" the fine is left out and interest
                    ' is computed on 102; with any other setting it is computed on 112.20.
                    If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                        juros = objGeral.CalculaJuros(vencimento, data_vigor, total - multa, meses, wkVenc, 0)
                    Else
                        juros = objGeral.CalculaJuros(vencimento, data_vigor, total, meses, wkVenc, 0)
                    End If
                    total += juros
                    dgvl.Cells("correcao").Value = correcao
                    dgvl.Cells("multa").Value = multa
                    dgvl.Cells("juros").Value = juros
                    dgvl.Cells("valor_atualizado").Value = total
                Else
                    If dgvl.Cells("tributo").Value <> "99" Then
                        dgvl.Cells("correcao").Value = 0
                        dgvl.Cells("multa").Value = 0
                        dgvl.Cells("juros").Value = 0
                        dgvl.Cells("valor_atualizado").Value = dgvl.Cells("valor").Value
                    End If

                    meses = 0
                    correcao = 0
                    multa = 0
                    juros = 0
                    total = wkOriginal
                End If
            Next
            ' Totals are refreshed only after every row has been updated, so the summary boxes
            ' match the grid.
            SomarGrid()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Sums value, correction, fine and interest over all grid rows, "99" rows included. It writes
    ''' each total and their grand total to the summary boxes. For example, rows with value 100 and
    ''' 50, correction 2 and 0, fine 10 and 0, and interest 1 and 0 give ISS 150 and a total of 163.
    ''' The updated-value column is not summed; the grand total is rebuilt from the four parts.
    ''' </summary>
    Public Sub SomarGrid()
        Dim total As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        For Each dgvl As DataGridViewRow In Frm_NotaEletronica_Escrituracao.GridItens.Rows
            total += dgvl.Cells("valor").Value
            correcao += dgvl.Cells("correcao").Value
            multa += dgvl.Cells("multa").Value
            juros += dgvl.Cells("juros").Value
        Next
        ' Assigning a Decimal to Text converts it with the current culture's decimal separator.
        Frm_NotaEletronica_Escrituracao.txtValorTotalISS.Text = total
        Frm_NotaEletronica_Escrituracao.txtCorrecaoISS.Text = correcao
        Frm_NotaEletronica_Escrituracao.txtMultaISS.Text = multa
        Frm_NotaEletronica_Escrituracao.txtJurosISS.Text = juros
        Frm_NotaEletronica_Escrituracao.TxtValorTotal.Text = total + correcao + juros + multa
    End Sub
    ''' <summary>
    ''' Appends one item row in the same nine-cell order as CarregaItens. Here the cells hold typed
    ''' Integer and Decimal values rather than strings, so later comparisons and sums see numbers
    ''' for rows added this way.
    ''' </summary>
    Public Sub AdicionaItem(tributo As Integer, descricao As String, valor As Decimal, valor_base As Decimal, aliquota As Decimal, correcao As Decimal, multa As Decimal, juros As Decimal, valor_atualizado As Decimal)
        Dim dgvl As New DataGridViewRow
        Dim Coluna1 As New DataGridViewTextBoxCell
        Coluna1.Value = tributo
        dgvl.Cells.Add(Coluna1)
        Coluna1 = Nothing

        Dim Coluna2 As New DataGridViewTextBoxCell
        Coluna2.Value = descricao
        dgvl.Cells.Add(Coluna2)
        Coluna2 = Nothing

        Dim Coluna3 As New DataGridViewTextBoxCell
        Coluna3.Value = valor_base
        dgvl.Cells.Add(Coluna3)
        Coluna3 = Nothing

        Dim Coluna4 As New DataGridViewTextBoxCell
        Coluna4.Value = aliquota
        dgvl.Cells.Add(Coluna4)
        Coluna4 = Nothing

        Dim Coluna5 As New DataGridViewTextBoxCell
        Coluna5.Value = valor
        dgvl.Cells.Add(Coluna5)
        Coluna5 = Nothing

        Dim Coluna6 As New DataGridViewTextBoxCell
        Coluna6.Value = correcao
        dgvl.Cells.Add(Coluna6)
        Coluna6 = Nothing

        Dim Coluna7 As New DataGridViewTextBoxCell
        Coluna7.Value = multa
        dgvl.Cells.Add(Coluna7)
        Coluna7 = Nothing

        Dim Coluna8 As New DataGridViewTextBoxCell
        Coluna8.Value = juros
        dgvl.Cells.Add(Coluna8)
        Coluna8 = Nothing

        Dim Coluna9 As New DataGridViewTextBoxCell
        Coluna9.Value = valor_atualizado
        dgvl.Cells.Add(Coluna9)
        Coluna9 = Nothing

        Frm_NotaEletronica_Escrituracao.GridItens.Rows.Add(dgvl)
        dgvl = Nothing

    End Sub
    ''' <summary>
    ''' Returns a tax's description for the given exercise under sistema 88. The result is an empty
    ''' string when the tax is missing, its description is null, or the query fails.
    ''' </summary>
    Public Function BuscaNomeTributo(Tributo As Integer, exercicio As Integer)
        Try
            Dim descricao As String = ""
            Dim ds As New DataSet
            Dim adp As SqlDataAdapter
            adp = New SqlDataAdapter("Select descricao from tb_tributos where exercicio = @exercicio and sistema = 88 and tributo = @tributo", conn)
            adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            adp.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            adp.Fill(ds)

            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("descricao")) Then
                    descricao = .Item("descricao").ToString
                End If
            End With
            BuscaNomeTributo = descricao

        Catch ex As Exception
            BuscaNomeTributo = ""
        End Try
    End Function
    ''' <summary>
    ''' Checks for a duplicate before an item is added. Returns "Erro" when any grid row already
    ''' holds the tax code, otherwise an empty string. The cell-to-Integer comparison is late-bound,
    ''' so string cells from CarregaItens and numeric cells from AdicionaItem both match. The loop
    ''' does not stop at the first hit, but the result is the same.
    ''' </summary>
    Public Function VerificaTributo(Tributo As Integer)
        Dim mensagem As String = ""
        For Each dgvl As DataGridViewRow In Frm_NotaEletronica_Escrituracao.GridItens.Rows
            If dgvl.Cells("tributo").Value = Tributo Then
                mensagem = "Erro"
            End If
        Next
        If mensagem = "Erro" Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Resets every input of the form, the item grid, the summary boxes and the consult filters to
    ''' empty, zero or today. Carregar calls it first, so no field of the previous entry survives a
    ''' load.
    ''' </summary>
    Public Sub Limpar()
        With Frm_NotaEletronica_Escrituracao
            .TxtGuia.Text = ""
            .TxtContribuinte.Text = ""
            .CmbContribuinte.SelectedIndex = -1
            .CmbContribuinteCons.SelectedIndex = -1
            .TxtEndereco.Text = ""
            .TxtBairro.Text = ""
            .txtCidade.Text = ""
            .txtUF.Text = ""
            .TxtCep.Text = ""
            .txtNumeroNota.Text = ""
            .txtSerieNota.Text = ""
            .txtValorTotalNota.Text = "0.00"
            .dtpDataEmissao.Value = Today
            .dtpDataRecolhimentoGuia.Value = Today
            .TxtTributo.Text = ""
            .CmbTributo.SelectedIndex = -1
            .TxtValor.Text = "0.00"
            .txtValorBase.Text = "0.00"
            .txtAliquota.Text = "0.00"
            .GridItens.Rows.Clear()
            .txtValorTotalISS.Text = "0.00"
            .txtCorrecaoISS.Text = "0.00"
            .txtMultaISS.Text = "0.00"
            .txtJurosISS.Text = "0.00"
            .TxtValorTotal.Text = "0.00"
            .TxtObservacao.Text = ""
            .TxtNome.Text = ""
            .TxtCpfCnpj1.Text = ""
            .TxtVencimento.Value = Today
            .TxtDataFinal.Text = ""
            .TxtDataInicial.Text = ""
            .TxtConsGuia.Text = ""
        End With
    End Sub
    ''' <summary>
    ''' Counts the contributor's entries with the same note number that are not marked as deleted,
    ''' and returns the count as a string. The result is "0" when the note is free, "1" when one
    ''' active entry holds it, and "Erro" when the query fails. Entries marked by ExclusaoGuia are
    ''' ignored, so their number can be reused.
    ''' </summary>
    Public Function VerificaChave(contribuinte As Integer, numero_nota As String) As String
        VerificaChave = 0
        Try
            Dim cmdSQL As New SqlCommand("Select count(*) from tb_notaeletronica_escrituracao where contribuinte = @contribuinte and numero_nota=@numero_nota and data_exclusao is null", conn)
            cmdSQL.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmdSQL.Parameters.Add("@numero_nota", SqlDbType.VarChar, 15).Value = numero_nota
            If conn.State = 0 Then conn.Open()
            VerificaChave = cmdSQL.ExecuteScalar
            conn.Close()
        Catch ex As Exception
            VerificaChave = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Marks as deleted every entry whose cpfcnpj column equals the given number, stamping the
    ''' current time. Unlike ExclusaoGuia, it records no user and can mark several entries at once.
    ''' </summary>
    Public Sub ExclusaoEscrituracao(cpfcnpj As Double)
        Dim cmdSQLAtualizaData As New SqlCommand("", conn)
        cmdSQLAtualizaData.CommandText = "UPDATE tb_notaeletronica_escrituracao SET data_exclusao = @data_exclusao WHERE cpfcnpj = " & cpfcnpj
        cmdSQLAtualizaData.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        If conn.State = 0 Then conn.Open()
        cmdSQLAtualizaData.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Fills the consult grid with entries not marked as deleted, ordered by emission date.
    ''' Optional filters narrow the list: a contributor code in cpfcnpj, a payment-date range when
    ''' both dates are given, and an entry id in guia. Each filter adds its condition and its
    ''' parameter under the same test, which keeps the SQL and the parameter list in step.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal cpfcnpj As String, ByVal guia As String)
        Try


            Dim ds As New DataSet
            Dim Sql As String
            ' A non-empty cpfcnpj is compared with the contribuinte column, so the caller passes
            ' the contributor code here.
            If cpfcnpj = "" Or cpfcnpj = Nothing Then
                Sql = "SELECT dbo.tb_notaeletronica_escrituracao.id," +
                "dbo.tb_notaeletronica_escrituracao.contribuinte, " +
                "dbo.tb_contribuinte.nome, " +
                "dbo.tb_notaeletronica_escrituracao.data_emissao, " +
                "dbo.tb_notaeletronica_escrituracao.numero_nota, " +
                "dbo.tb_notaeletronica_escrituracao.serie_nf, " +
                "dbo.tb_notaeletronica_escrituracao.valor_total_iss, " +
                "dbo.tb_notaeletronica_escrituracao.correcao_iss, " +
                "dbo.tb_notaeletronica_escrituracao.multa_iss, " +
                "dbo.tb_notaeletronica_escrituracao.juros_iss, " +
                "dbo.tb_notaeletronica_escrituracao.valor_total_nota, " +
                "dbo.tb_notaeletronica_escrituracao.valor_recolher " +
                "FROM dbo.tb_notaeletronica_escrituracao " +
                "LEFT JOIN dbo.tb_contribuinte ON dbo.tb_notaeletronica_escrituracao.contribuinte = dbo.tb_contribuinte.codigo " +
                "WHERE dbo.tb_notaeletronica_escrituracao.data_exclusao is null"
            Else
                Sql = "SELECT dbo.tb_notaeletronica_escrituracao.id," +
                "dbo.tb_notaeletronica_escrituracao.contribuinte, " +
                "dbo.tb_contribuinte.nome, " +
                "dbo.tb_notaeletronica_escrituracao.data_emissao, " +
                "dbo.tb_notaeletronica_escrituracao.numero_nota, " +
                "dbo.tb_notaeletronica_escrituracao.serie_nf, " +
                "dbo.tb_notaeletronica_escrituracao.valor_total_iss, " +
                "dbo.tb_notaeletronica_escrituracao.correcao_iss, " +
                "dbo.tb_notaeletronica_escrituracao.multa_iss, " +
                "dbo.tb_notaeletronica_escrituracao.juros_iss, " +
                "dbo.tb_notaeletronica_escrituracao.valor_total_nota, " +
                "dbo.tb_notaeletronica_escrituracao.valor_recolher " +
                "FROM dbo.tb_notaeletronica_escrituracao " +
                "LEFT JOIN dbo.tb_contribuinte ON dbo.tb_notaeletronica_escrituracao.contribuinte = dbo.tb_contribuinte.codigo " +
                "WHERE dbo.tb_notaeletronica_escrituracao.data_exclusao is null and dbo.tb_notaeletronica_escrituracao.contribuinte = @contribuinte"
            End If
            If datainicial <> "" And datafinal <> "" Then
                Sql += " and (dbo.tb_notaeletronica_escrituracao.data_recolhimento BETWEEN @datainicial and @datafinal )"
            End If
            If guia <> "" Then
                Sql += " and  dbo.tb_notaeletronica_escrituracao.id = @guia"
            End If
            Sql += " ORDER BY dbo.tb_notaeletronica_escrituracao.data_emissao"
            Dim MySqlCommand As New SqlCommand(Sql, conn)
            If Not (cpfcnpj = "" Or cpfcnpj = Nothing) Then
                MySqlCommand.Parameters.Add("@contribuinte", SqlDbType.VarChar).Value = cpfcnpj
            End If
            If datainicial <> "" And datafinal <> "" Then
                ' Reorders a dd/MM/yyyy text into yyyy/MM/dd. Characters 7 to 10 give the year, 3
                ' to 6 give "/MM/" with both slashes, and 1 to 2 give the day. SQL Server converts
                ' that varchar for the BETWEEN, so a date typed in another layout yields a wrong
                ' or invalid value.
                MySqlCommand.Parameters.Add("@datainicial", SqlDbType.VarChar).Value = Mid(datainicial, 7, 4) & Mid(datainicial, 3, 4) & Mid(datainicial, 1, 2)
                MySqlCommand.Parameters.Add("@datafinal", SqlDbType.VarChar).Value = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 4) & Mid(datafinal, 1, 2)
            End If
            If guia <> "" Then
                MySqlCommand.Parameters.Add("@guia", SqlDbType.VarChar).Value = guia
            End If

            Try
                If conn.State = 0 Then conn.Open()
                Dim MySqlAdapter As New SqlDataAdapter(MySqlCommand)
                ds.EnforceConstraints = False
                MySqlAdapter.Fill(ds)
            Catch se As System.Data.OleDb.OleDbException
                Throw New System.Exception("Erro BD : " & se.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                MySqlCommand.Dispose()
            End Try
            ' DataMember takes the table's name, which is what DataTable.ToString returns.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            ' Widths and headers are set by index, assuming the twelve columns arrive in the
            ' SELECT order, from id through valor_recolher. Reordering the SELECT means changing
            ' these lines as well.
            grid.Columns(0).Width = 40
            grid.Columns(1).Width = 100
            grid.Columns(2).Width = 200
            grid.Columns(3).Width = 130
            grid.Columns(4).Width = 130
            grid.Columns(5).Width = 130
            grid.Columns(6).Width = 130
            grid.Columns(7).Width = 130
            grid.Columns(8).Width = 130
            grid.Columns(9).Width = 130
            grid.Columns(10).Width = 130
            grid.Columns(11).Width = 130

            grid.Columns(0).HeaderText = "Guia"
            grid.Columns(1).HeaderText = "Contribuinte"
            grid.Columns(2).HeaderText = ""
            grid.Columns(3).HeaderText = "Emissão"
            grid.Columns(4).HeaderText = "Nº Nota"
            grid.Columns(5).HeaderText = "Série Nota"
            grid.Columns(6).HeaderText = "Valor Total ISS"
            grid.Columns(7).HeaderText = "Correção ISS"
            grid.Columns(8).HeaderText = "Multa ISS"
            grid.Columns(9).HeaderText = "Juros ISS"
            grid.Columns(10).HeaderText = "Valor Total Nota"
            grid.Columns(11).HeaderText = "Valor Recolher"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Loads a saved entry into the form. It clears the form, reads the header by id, sets the
    ''' Prestador or Tomador option, and fills the fields and stored totals. It then rebuilds the
    ''' item grid with CarregaItens. With no error handling here, an id that has no row makes
    ''' Rows(0) throw to the caller after the form is already cleared.
    ''' </summary>
    Public Sub Carregar(numero_guia As Integer)
        Me.Limpar()

        Dim ds As New DataSet
        Dim adp As SqlDataAdapter
        adp = New SqlDataAdapter("Select * from tb_notaeletronica_escrituracao where id = @numero_guia", conn)
        adp.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia
        adp.Fill(ds)

        With ds.Tables(0).Rows(0)
            ' Any tipo other than the exact text "PRESTADOR" selects Tomador.
            If .Item("tipo").ToString = "PRESTADOR" Then
                Frm_NotaEletronica_Escrituracao.RaTomador.Checked = False
                Frm_NotaEletronica_Escrituracao.RaPrestador.Checked = True
            Else
                Frm_NotaEletronica_Escrituracao.RaPrestador.Checked = False
                Frm_NotaEletronica_Escrituracao.RaTomador.Checked = True
            End If

            Frm_NotaEletronica_Escrituracao.TxtGuia.Text = .Item("id").ToString
            Frm_NotaEletronica_Escrituracao.TxtContribuinte.Text = .Item("contribuinte").ToString
            Frm_NotaEletronica_Escrituracao.CmbContribuinte.SelectedValue = .Item("contribuinte").ToString
            Frm_NotaEletronica_Escrituracao.txtNumeroNota.Text = .Item("numero_nota").ToString
            Frm_NotaEletronica_Escrituracao.txtSerieNota.Text = .Item("serie_nf").ToString
            Frm_NotaEletronica_Escrituracao.txtValorTotalNota.Text = .Item("valor_total_nota").ToString
            Frm_NotaEletronica_Escrituracao.dtpDataEmissao.Text = .Item("data_emissao").ToString
            Frm_NotaEletronica_Escrituracao.dtpDataRecolhimentoGuia.Text = .Item("data_recolhimento").ToString
            Frm_NotaEletronica_Escrituracao.TxtCpfCnpj1.Text = .Item("cpfcnpj1").ToString
            Frm_NotaEletronica_Escrituracao.TxtNome.Text = .Item("nome").ToString
            Frm_NotaEletronica_Escrituracao.TxtVencimento.Text = .Item("vencimento").ToString
            Frm_NotaEletronica_Escrituracao.TxtObservacao.Text = .Item("observacoes").ToString

            Frm_NotaEletronica_Escrituracao.txtValorTotalISS.Text = .Item("valor_total_iss").ToString
            Frm_NotaEletronica_Escrituracao.txtCorrecaoISS.Text = .Item("correcao_iss").ToString
            Frm_NotaEletronica_Escrituracao.txtMultaISS.Text = .Item("multa_iss").ToString
            Frm_NotaEletronica_Escrituracao.txtJurosISS.Text = .Item("juros_iss").ToString
            ' The grand-total box shows the stored valor_recolher, not a sum recomputed from the
            ' items.
            Frm_NotaEletronica_Escrituracao.TxtValorTotal.Text = .Item("valor_recolher").ToString
        End With

        CarregaItens(numero_guia)

    End Sub
    ''' <summary>
    ''' Revises an existing entry for a new payment date. It records a new number from
    ''' BuscaNossoNumero in tb_nossonumero and keeps a history copy of the old items. It then
    ''' replaces the items with the grid, updates the header and the ledger row, and regenerates the
    ''' unpaid ledger detail rows. Each step is a separate command, so a failure midway leaves the
    ''' earlier steps applied; the error message is shown and "Erro" is returned.
    ''' </summary>
    Public Function atualiza_escrituracao(ByVal id As Integer, dt_recolhimento_ant As Date, dt_recolhimento As Date, correcao As Decimal, multa As Decimal, juros As Decimal, valor_recolher As Decimal)
        Try

            Dim nossonumero As Integer = 0
            Dim ano As Integer = 0
            Dim mes As Integer = 0
            Dim vencimento As Date

            Dim ds As New DataSet
            Dim adp As SqlDataAdapter
            adp = New SqlDataAdapter("Select ano,mes,vencimento from tb_cadastro_financeiro where sistema=88 and seqsistema=@id", conn)
            adp.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            adp.Fill(ds)

            ' Reads year and month from the guide's first ledger row under sistema 88. With no
            ' such row, Rows(0) throws before anything is written.
            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("ano")) Then
                    ano = .Item("ano").ToString
                End If
                If Not IsDBNull(.Item("mes")) Then
                    mes = .Item("mes").ToString
                End If
                If Not IsDBNull(.Item("vencimento")) Then
                    vencimento = .Item("vencimento").ToString
                End If

            End With
            nossonumero = objGeral.BuscaNossoNumero()
            ' The contributor and the amount come from the form's TxtContribuinte and
            ' TxtValorTotal, so they reflect whatever the form holds at this point.
            objGeral.GravarTbNossoNumero(Frm_NotaEletronica_Escrituracao.TxtContribuinte.Text, 88, id, ano, mes, 1, 0, 0, Frm_NotaEletronica_Escrituracao.TxtValorTotal.Text, dt_recolhimento, nossonumero)

            Dim cmdSQL As New SqlCommand("", conn)
            ' The history copy has to run before the delete below, or the old values, correction,
            ' fine and interest would be lost. Each copied row carries the previous payment date,
            ' the user and the time of the change.
            cmdSQL.CommandText = "INSERT INTO tb_notaeletronica_escrituracao_alteracoes(data_alteracao,usuario,id_escrituracao,data_recolhimento,tributo,valor_ant,correcao_ant,multa_ant,juros_ant,valor_atualizado_ant) " _
                        & "SELECT GETDATE()," & WkCodUsuario & "," & id & ",@recolhimento,tributo,valor,correcao,multa,juros,valor_atualizado " _
                        & "FROM tb_notaeletronica_escrituracao_trib where id_escrituracao = " & id
            cmdSQL.Parameters.Add("@recolhimento", SqlDbType.Date).Value = dt_recolhimento_ant
            If conn.State = 0 Then conn.Open()
            cmdSQL.ExecuteNonQuery()
            conn.Close()
            cmdSQL.Parameters.Clear()

            cmdSQL.CommandText = "delete FROM tb_notaeletronica_escrituracao_trib where id_escrituracao = " & id
            If conn.State = 0 Then conn.Open()
            cmdSQL.ExecuteNonQuery()
            conn.Close()

            ' The new items come from the grid, so the stored charges are whatever AtualizaValores
            ' last put there.
            GravaItens(id)
            Frm_NotaEletronica_Escrituracao.dtpDataRecolhimentoGuia.Text = dt_recolhimento
            cmdSQL.Parameters.Clear()
            cmdSQL.CommandText = "UPDATE tb_notaeletronica_escrituracao SET correcao_iss = @correcao_iss,multa_iss=@multa_iss,juros_iss=@juros_iss,data_recolhimento=@data_recolhimento,valor_recolher=@valor_recolher WHERE id = @id"
            cmdSQL.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmdSQL.Parameters.Add("@correcao_iss", SqlDbType.Decimal).Value = correcao
            cmdSQL.Parameters.Add("@multa_iss", SqlDbType.Decimal).Value = multa
            cmdSQL.Parameters.Add("@juros_iss", SqlDbType.Decimal).Value = juros
            cmdSQL.Parameters.Add("@valor_recolher", SqlDbType.Decimal).Value = valor_recolher
            cmdSQL.Parameters.Add("@data_recolhimento", SqlDbType.Date).Value = dt_recolhimento

            If conn.State = 0 Then conn.Open()
            cmdSQL.ExecuteNonQuery()
            conn.Close()


            cmdSQL.Parameters.Clear()
            ' The ledger row gets the new number, the amount to pay, and the new payment date as
            ' its due date.
            cmdSQL.CommandText = "UPDATE tb_cadastro_financeiro SET nossonumero=@nossonumero, valor = @valor,vencimento=@vencimento,correcao_parcelamento=@correcao_iss,multa_parcelamento=@multa_iss,juros_parcelamento=@juros_iss WHERE seqsistema = @id and sistema=88"
            cmdSQL.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmdSQL.Parameters.Add("@correcao_iss", SqlDbType.Decimal).Value = correcao
            cmdSQL.Parameters.Add("@multa_iss", SqlDbType.Decimal).Value = multa
            cmdSQL.Parameters.Add("@juros_iss", SqlDbType.Decimal).Value = juros
            cmdSQL.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor_recolher
            cmdSQL.Parameters.Add("@vencimento", SqlDbType.Date).Value = dt_recolhimento
            cmdSQL.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            If conn.State = 0 Then conn.Open()
            cmdSQL.ExecuteNonQuery()
            conn.Close()


            cmdSQL.Parameters.Clear()
            ' Only detail rows without a payment are removed. Paid rows survive, and GravaItensSeq
            ' adds the new rows alongside them.
            cmdSQL.CommandText = "delete FROM tb_cadastro_financeiro_seq where seqsistema = " & id & " and sistema=88 and pagamento is null"
            If conn.State = 0 Then conn.Open()
            cmdSQL.ExecuteNonQuery()
            conn.Close()

            ' GravaItensSeq reads back the items just written by GravaItens and takes year and
            ' month from the previous payment date.
            If GravaItensSeq(id, dt_recolhimento, dt_recolhimento_ant) = "Erro" Then Return "Erro"

            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Sets a new due date and generation time on the guide's tb_nossonumero row under sistema 88.
    ''' </summary>
    Public Function atualiza_nossonumero(seqsistema As Double, vencimento As Date, movimento As Date)

        Dim cmdSQL As New SqlCommand("", conn)

        cmdSQL.CommandText = "UPDATE tb_nossonumero SET vencimento = @vencimento,data_geracao=@movimento WHERE seqsistema = @id and sistema=88"
        cmdSQL.Parameters.Add("@id", SqlDbType.BigInt).Value = seqsistema
        cmdSQL.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmdSQL.Parameters.Add("@movimento", SqlDbType.DateTime).Value = movimento
        If conn.State = 0 Then conn.Open()
        cmdSQL.ExecuteNonQuery()
        conn.Close()

    End Function
End Class
