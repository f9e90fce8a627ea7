''' <summary>
''' Data-access and form-filling helpers for the escrituração screen. Every method works directly on
''' the default instance of Frm_NotaEletronica_Escrituracao and on the shared connection conn. Each
''' command opens conn when it is closed and closes it afterwards, so callers must not expect conn
''' to stay open between calls.
''' </summary>
Public Class db_NotaEletronica_Escrituracao

    ''' <summary>
    ''' Shared helper used for the financial-sequence writes, the correction, fine and interest
    ''' calculations and the nosso número steps. It is created once per instance, in the
    ''' constructor.
    ''' </summary>
    Protected objGeral As dbGeral

    Public Sub New()
        objGeral = New dbGeral
    End Sub

    ''' <summary>
    ''' Blanks only the address fields. BuscaContribuinte calls this before filling, so a taxpayer
    ''' who lacks some address values does not keep the previous taxpayer's text.
    ''' </summary>
    Public Sub LimparDadosContribuinte()
        With Frm_NotaEletronica_Escrituracao
            .TxtEndereco.Text = ""
            .TxtBairro.Text = ""
            .TxtCep.Text = ""
            .txtCidade.Text = ""
            .txtUF.Text = ""
        End With
    End Sub
    ''' <summary>
    ''' Removes the payment-slip rows of one entry under system 88 in two steps. First it deletes
    ''' the tb_cadastro_financeiro_seq rows that join to the matching tb_cadastro_financeiro rows,
    ''' then the financeiro rows themselves. The order matters because the first DELETE finds its
    ''' rows only through that join; deleting financeiro first would leave the seq rows with nothing
    ''' to match.
    ''' </summary>
    Public Sub DeletaFinanSeq(ByVal contribuinte As Double, ByVal numero_guia As Double)
        Dim comm2 As New SqlClient.SqlCommand("", conn)
        comm2.Dispose()
        comm2.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON(finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida)  WHERE finan.contribuinte=@contribuinte and finan.seqsistema = @seqsistema and finan.sistema=88"
        comm2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = numero_guia
        comm2.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        comm2.Connection = conn
        If conn.State = ConnectionState.Closed Then ' Verificamos si la conexion esta cerrada
            conn.Open() ' Abrimos la conexion
        End If
        comm2.ExecuteNonQuery()
        conn.Close()

        ' The same command object is reused and the first statement's parameters stay in its
        ' collection. The second statement therefore uses new names (@seqsistema1, @contribuinte1)
        ' so the two sets of parameters stay apart.
        comm2.Dispose()
        comm2.CommandText = "DELETE from tb_cadastro_financeiro  WHERE contribuinte=@contribuinte1 and seqsistema = @seqsistema1 and  sistema=88"
        comm2.Parameters.Add("@seqsistema1", SqlDbType.BigInt).Value = numero_guia
        comm2.Parameters.Add("@contribuinte1", SqlDbType.BigInt).Value = contribuinte
        comm2.Connection = conn
        If conn.State = ConnectionState.Closed Then ' Verificamos si la conexion esta cerrada
            conn.Open() ' Abrimos la conexion
        End If
        comm2.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Logical deletion: stamps data_exclusao with the current time and usuario_exclusao with
    ''' WkCodUsuario instead of removing the row. VerificaChave and AlimentaGrid skip rows whose
    ''' data_exclusao is set.
    ''' </summary>
    Public Sub ExclusaoGuia(ByVal id As Double)
        Dim comm2 As New SqlClient.SqlCommand("", conn)
        comm2.CommandText = "UPDATE tb_notaeletronica_escrituracao SET data_exclusao = @data_exclusao,usuario_exclusao=@usuario_exclusao WHERE id = " & id
        comm2.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        comm2.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then ' Verificamos si la conexion esta cerrada
            conn.Open() ' Abrimos la conexion
        End If
        comm2.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Counts the financeiro rows of the given slip number under system 88 that already have a
    ''' payment or a debt-inscription date. A nonzero result means at least one such row exists. The
    ''' query filters only by seqsistema and system.
    ''' </summary>
    Public Function VerificaPagamento(contribuinte As Double, numero_guia As Double, ano As Integer, mes As Integer)
        Dim quantidade As Integer
        Dim comm2 As New SqlClient.SqlCommand("", conn)
        comm2.CommandText = "Select count(*) from tb_cadastro_financeiro where seqsistema = @numero_guia AND sistema = 88 and (not pagamento is null or not data_inscricao_divida is null)"
        comm2.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia

        comm2.Connection = conn
        If conn.State = ConnectionState.Closed Then ' Verificamos si la conexion esta cerrada
            conn.Open() ' Abrimos la conexion
        End If
        ' ExecuteScalar returns an Object; the assignment to the Integer converts it through late
        ' binding.
        quantidade = comm2.ExecuteScalar
        conn.Close()
        Return quantidade
    End Function
    ''' <summary>
    ''' Binds the active taxpayers (dt_exclusao null), sorted by name, to CmbContribuinte. The combo
    ''' shows nome and returns codigo as SelectedValue. Any failure is swallowed and leaves the
    ''' combo as it was.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try         'traz todos os registros que correnponde a pesquisa
            Dim Comm1 As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dset1 As New DataSet
            Comm1.Fill(dset1)
            Frm_NotaEletronica_Escrituracao.CmbContribuinte.DataSource = dset1.Tables(0).DefaultView
            Frm_NotaEletronica_Escrituracao.CmbContribuinte.DisplayMember = "nome"
            Frm_NotaEletronica_Escrituracao.CmbContribuinte.ValueMember = "codigo"
        Catch oExecpt As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Binds the same list to the consultation combo CmbContribuinteCons. Each combo gets its own
    ''' DataSet, so a selection in one does not move the other.
    ''' </summary>
    Public Sub AlimentaContribuinteCons()
        Try         'traz todos os registros que correnponde a pesquisa
            Dim Comm1 As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dset1 As New DataSet
            Comm1.Fill(dset1)
            Frm_NotaEletronica_Escrituracao.CmbContribuinteCons.DataSource = dset1.Tables(0).DefaultView
            Frm_NotaEletronica_Escrituracao.CmbContribuinteCons.DisplayMember = "nome"
            Frm_NotaEletronica_Escrituracao.CmbContribuinteCons.ValueMember = "codigo"
        Catch oExecpt As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the address fields for one taxpayer code and returns "" on success or "Erro" on any
    ''' failure. A missing taxpayer makes Rows(0) throw, which returns "Erro" and leaves the fields
    ''' blank. The query uses inner joins, so a taxpayer whose cidade or uf has no match in
    ''' tb_cidades or tb_estados also yields no row and the same "Erro".
    ''' </summary>
    Function BuscaContribuinte(Contribuinte As Integer)
        Try
            LimparDadosContribuinte()
            Dim dset As New DataSet
            Dim daimoveis As New SqlClient.SqlDataAdapter("SELECT tb_contribuinte.codigo,tb_contribuinte.nome,tb_contribuinte.cpf,tb_contribuinte.cnpj,tb_contribuinte.logradouro,tb_contribuinte.numero,tb_contribuinte.bairro,tb_estados.EstadoSigla,tb_cidades.CidNome,tb_contribuinte.cep FROM tb_contribuinte INNER JOIN tb_cidades ON tb_contribuinte.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_contribuinte.uf = tb_estados.EstadoID where tb_contribuinte.codigo = @contribuinte", conn)
            daimoveis.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte

            daimoveis.Fill(dset)
            Dim rowI As DataRow = dset.Tables(0).Rows(0)
            ' Each field is written only when its column is not DBNull, so a null value leaves the
            ' field empty, as LimparDadosContribuinte set it, instead of raising.
            If Not IsDBNull(rowI.Item("logradouro")) Then
                Frm_NotaEletronica_Escrituracao.TxtEndereco.Text = rowI.Item("logradouro").ToString
            End If
            If Not IsDBNull(rowI.Item("bairro")) Then
                Frm_NotaEletronica_Escrituracao.TxtBairro.Text = rowI.Item("bairro").ToString
            End If
            ' DataRow column lookup falls back to a case-insensitive match, so "estadosigla" and
            ' "cidnome" find the EstadoSigla and CidNome columns of the SELECT.
            If Not IsDBNull(rowI.Item("estadosigla")) Then
                Frm_NotaEletronica_Escrituracao.txtUF.Text = rowI.Item("estadosigla").ToString
            End If
            If Not IsDBNull(rowI.Item("cidnome")) Then
                Frm_NotaEletronica_Escrituracao.txtCidade.Text = rowI.Item("cidnome").ToString
            End If
            If Not IsDBNull(rowI.Item("cep")) Then
                Frm_NotaEletronica_Escrituracao.TxtCep.Text = rowI.Item("cep").ToString
            End If
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the financeiro-sequence rows for an entry. It reads every tax item saved in
    ''' tb_notaeletronica_escrituracao_trib for numero_guia and passes each one to
    ''' objGeral.GravarFinanceiroSeqParcelamento. The result is that of the last call, "" when the
    ''' entry has no items, or "Erro" on an exception.
    ''' </summary>
    Function GravaItensSeq(ByVal numero_guia As Integer, ByVal vencimento As Date, ByVal recolhimento_anterior As Date)
        '***********************************************
        'variavel usada para verificar se o numero foi gravado, Essa funcao serve para evitar que 2 processos gravem ao mesmo tempo, e assim gerando registros em duplicidades
        Dim Retorno As String = ""
        Dim ds As New DataSet
        Dim Comm As New SqlClient.SqlDataAdapter
        Try
            Comm = New SqlClient.SqlDataAdapter("Select * from tb_notaeletronica_escrituracao_trib where id_escrituracao = @numero_guia", conn)
            Comm.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia
            Comm.Fill(ds)
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Year and month come from recolhimento_anterior and the due date from vencimento.
                ' For example, a recolhimento_anterior in March of a given year gives that year
                ' and month 3. Retorno is overwritten on each pass, so only the last item's result
                ' reaches the caller.
                Retorno = objGeral.GravarFinanceiroSeqParcelamento(88, numero_guia, Year(recolhimento_anterior), Month(recolhimento_anterior), 1, 0, 0, dr("tributo").ToString, dr("valor_atualizado").ToString, vencimento, dr("correcao").ToString, dr("multa").ToString, dr("juros").ToString, 0, 0)
            Next
            Return Retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Binds the taxes of the current exercise (WkExercicio) under system 88 to CmbTributo, sorted
    ''' by description. The display text "code - description" is built in SQL and the value is the
    ''' code. CAST to varchar without a length yields at most 30 characters, so longer descriptions
    ''' appear cut in the combo.
    ''' </summary>
    Public Sub AlimentaTributo()
        Try        'traz todos os registros que correnponde a pesquisa
            Dim Comm1 As New SqlClient.SqlDataAdapter("SELECT  tributo,(cast(tributo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 " & "  FROM tb_tributos where exercicio = " & WkExercicio & " and  sistema = 88 order by descricao", conn)
            Dim dset1 As New DataSet
            Comm1.Fill(dset1)
            Frm_NotaEletronica_Escrituracao.CmbTributo.DataSource = dset1.Tables(0).DefaultView
            Frm_NotaEletronica_Escrituracao.CmbTributo.DisplayMember = "coluna12"
            Frm_NotaEletronica_Escrituracao.CmbTributo.ValueMember = "tributo"   'e só tomar cuidado ao mecher nas datasources 
            'caso escreva em um dado que nao se pode altera ele pode retornar vazia 
            'como este programa nao depende dos dados não há problema !
        Catch oExecpt As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the value, base and rate inputs of the tax being added. BuscaTributo calls this
    ''' first, so a failed lookup leaves these reset values in place.
    ''' </summary>
    Public Sub LimparDadosTributo()
        With Frm_NotaEletronica_Escrituracao
            .TxtValor.Text = "0,00"
            .txtValorBase.Text = "0.00"
            .txtAliquota.Text = "0.00"
        End With
    End Sub
    ''' <summary>
    ''' Clears the typed tax code and the combo selection.
    ''' </summary>
    Public Sub LimparTributo()
        With Frm_NotaEletronica_Escrituracao
            .TxtTributo.Text = ""
            .CmbTributo.SelectedValue = -1
        End With
    End Sub
    ''' <summary>
    ''' Loads the default value of one tax for the current exercise into TxtValor, after resetting
    ''' value, base and rate. It returns "" on success or "Erro" on failure. A tax missing from
    ''' tb_tributos makes Rows(0) throw, so the result is "Erro" with the reset values left in
    ''' place.
    ''' </summary>
    Public Function BuscaTributo(Tributo As Integer)
        Try
            LimparDadosTributo()

            Dim dset As New DataSet
            Dim daimoveis As New SqlClient.SqlDataAdapter("Select * from tb_tributos where exercicio = @exercicio and sistema = 88 and tributo = @tributo", conn)
            daimoveis.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            daimoveis.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            daimoveis.Fill(dset)
            Dim rowI As DataRow = dset.Tables(0).Rows(0)

            If Not IsDBNull(rowI.Item("valor")) Then
                Frm_NotaEletronica_Escrituracao.TxtValor.Text = rowI.Item("valor").ToString
            End If
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Fills the address fields from a wider taxpayer query. Like BuscaContribuinte, it clears the
    ''' fields first, so a taxpayer with no matching row leaves them blank; a null column is written
    ''' as empty text. Any exception ends the method silently.
    ''' </summary>
    Public Sub AlimentaDadosCadFiscal(codigo As Integer)
        Try
            LimparDadosContribuinte()
            Dim dset As New DataSet
            Dim daimoveis As New SqlClient.SqlDataAdapter("SELECT dbo.tb_contribuinte.codigo,dbo.tb_contribuinte.nome,dbo.tb_contribuinte.cpf,dbo.tb_contribuinte.rg,dbo.tb_contribuinte.cnpj,dbo.tb_contribuinte.logradouro,dbo.tb_contribuinte.numero,dbo.tb_contribuinte.bairro,dbo.tb_contribuinte.complemento,dbo.tb_contribuinte.cep,dbo.tb_contribuinte.tel_residencial,dbo.tb_contribuinte.tel_comercial,dbo.tb_contribuinte.celular,dbo.tb_contribuinte.estadocivil,dbo.tb_contribuinte.nacionalidade,dbo.tb_contribuinte.pessoa,dbo.tb_contribuinte.sexo,dbo.tb_contribuinte.email,dbo.tb_cidades.CidNome,dbo.tb_estados.EstadoSigla FROM dbo.tb_contribuinte INNER JOIN dbo.tb_cidades ON dbo.tb_contribuinte.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_estados ON dbo.tb_contribuinte.uf = dbo.tb_estados.EstadoID WHERE dbo.tb_contribuinte.codigo = @codigo", conn)
            daimoveis.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            daimoveis.Fill(dset)

            Dim rowI As DataRow = dset.Tables(0).Rows(0)
            With Frm_NotaEletronica_Escrituracao
                .TxtEndereco.Text = rowI("Logradouro").ToString
                .TxtBairro.Text = rowI("bairro").ToString
                .txtCidade.Text = rowI("CidNome").ToString
                .txtUF.Text = rowI("EstadoSigla").ToString
                .TxtCep.Text = rowI("cep").ToString
            End With

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the entry header and then its grid items. It returns the new id as an Integer on
    ''' success, or the String "Erro" if the header insert throws or an item insert fails (the
    ''' header and the items already saved are then deleted). Callers must therefore handle both
    ''' types in the result.
    ''' </summary>
    Public Function Gravar(tipo As String, contribuinte As Integer, data_emissao As Date, numero_nota As String, serie_nf As String, valor_total_nota As Decimal, valor_total_iss As Decimal, correcao_iss As Decimal, multa_iss As Decimal, juros_iss As Decimal, data_recolhimento As Date, valor_recolher As Decimal, observacoes As String, usuario As Integer, data_geracao As Date, cpfcnpj1 As String, nome As String, vencimento As Date)
        Dim comm As New SqlClient.SqlCommand("", conn)
        Dim IDEscrituracao As Integer = 0
        Try
            comm.CommandText = "INSERT INTO tb_notaeletronica_escrituracao(tipo,contribuinte, data_emissao, numero_nota, serie_nf, valor_total_nota, valor_total_iss, correcao_iss, multa_iss, juros_iss, data_recolhimento, valor_recolher, observacoes, usuario, data_geracao,cpfcnpj1,nome,vencimento) values (@tipo,@contribuinte, @data_emissao, @numero_nota, @serie_nf, @valor_total_nota, @valor_total_iss, @correcao_iss, @multa_iss, @juros_iss, @data_recolhimento, @valor_recolher, @observacoes, @usuario, @data_geracao,@cpfcnpj1,@nome,@vencimento)"
            comm.Parameters.Add("@tipo", SqlDbType.VarChar, 10).Value = tipo
            comm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            comm.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
            comm.Parameters.Add("@numero_nota", SqlDbType.VarChar, 15).Value = numero_nota
            comm.Parameters.Add("@serie_nf", SqlDbType.VarChar, 10).Value = serie_nf
            comm.Parameters.Add("@valor_total_nota", SqlDbType.Decimal).Value = valor_total_nota
            comm.Parameters.Add("@valor_total_iss", SqlDbType.Decimal).Value = valor_total_iss
            comm.Parameters.Add("@correcao_iss", SqlDbType.Decimal).Value = correcao_iss
            comm.Parameters.Add("@multa_iss", SqlDbType.Decimal).Value = multa_iss
            comm.Parameters.Add("@juros_iss", SqlDbType.Decimal).Value = juros_iss
            comm.Parameters.Add("@data_recolhimento", SqlDbType.Date).Value = data_recolhimento
            comm.Parameters.Add("@valor_recolher", SqlDbType.Decimal).Value = valor_recolher
            comm.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
            comm.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            comm.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = data_geracao
            comm.Parameters.Add("@cpfcnpj1", SqlDbType.VarChar, 14).Value = cpfcnpj1
            comm.Parameters.Add("@nome", SqlDbType.VarChar, 255).Value = nome
            comm.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento

            If conn.State = ConnectionState.Closed Then ' Verificamos si la conexion esta cerrada
                conn.Open() ' Abrimos la conexion
            End If
            ' ExecuteNonQuery gives the affected row count, which is 1 for a successful insert.
            ' Only then is the variable reused to hold the generated id.
            IDEscrituracao = comm.ExecuteNonQuery
            If IDEscrituracao > 0 Then
                ' fIdentity must run while conn is still open, in the same session as the INSERT,
                ' because @@IDENTITY is scoped to the session. If the lookup fails, the id becomes
                ' -99.
                IDEscrituracao = fIdentity()
            End If
            conn.Close()
            ' GravaItens opens and closes conn for each row itself, so it runs after the header's
            ' connection is closed. All items are keyed by the id just obtained.
            Try
                GravaItens(IDEscrituracao)
            Catch exItens As Exception
                DeletaRegistro(IDEscrituracao)
                Return "Erro"
            End Try
            Return IDEscrituracao
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    Function fIdentity() As Integer
        Try
            Dim dset As New DataSet
            Dim Comm As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            Comm.Fill(dset)
            Return Integer.Parse(dset.Tables(0).Rows(0).Item(0).ToString)
        Catch EX As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Inserts one tb_notaeletronica_escrituracao_trib row per GridItens row, all linked to
    ''' IDEscrituracao. The INSERT has no column list, so the table's columns must be in the order
    ''' id_escrituracao, tributo, valor_base, aliquota, valor, correcao, multa, juros,
    ''' valor_atualizado. Cells are read by column name, and an exception propagates to the caller
    ''' after earlier rows are already saved.
    ''' </summary>
    Public Sub GravaItens(ByVal IDEscrituracao As Integer)
        For Each rowmain As DataGridViewRow In Frm_NotaEletronica_Escrituracao.GridItens.Rows
            Dim comm2 As New SqlClient.SqlCommand("", conn)
            comm2.CommandText = "INSERT INTO tb_notaeletronica_escrituracao_trib values(@id_escrituracao, @tributo, @valor_base, @aliquota, @valor, @correcao, @multa, @juros, @valor_atualizado)"
            comm2.Parameters.Add("@id_escrituracao", SqlDbType.Int).Value = IDEscrituracao
            comm2.Parameters.Add("@tributo", SqlDbType.Int).Value = rowmain.Cells("tributo").Value
            comm2.Parameters.Add("@valor_base", SqlDbType.Decimal).Value = rowmain.Cells("valor_base").Value
            comm2.Parameters.Add("@aliquota", SqlDbType.Decimal).Value = rowmain.Cells("aliquota").Value
            comm2.Parameters.Add("@valor", SqlDbType.Decimal).Value = rowmain.Cells("valor").Value
            comm2.Parameters.Add("@correcao", SqlDbType.Decimal).Value = rowmain.Cells("correcao").Value
            comm2.Parameters.Add("@multa", SqlDbType.Decimal).Value = rowmain.Cells("multa").Value
            comm2.Parameters.Add("@juros", SqlDbType.Decimal).Value = rowmain.Cells("juros").Value
            comm2.Parameters.Add("@valor_atualizado", SqlDbType.Decimal).Value = rowmain.Cells("valor_atualizado").Value

            If conn.State = ConnectionState.Closed Then ' Verificamos si la conexion esta cerrada
                conn.Open() ' Abrimos la conexion
            End If
            comm2.ExecuteNonQuery()
            comm2 = Nothing
            conn.Close()
        Next
    End Sub
    ''' <summary>
    ''' Hard-deletes an entry and then its items as two separate statements on one open connection.
    ''' If the second statement fails, the header is already gone while its items remain.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal IDEscrituracao As Integer)
        Dim comm As New SqlClient.SqlCommand("", conn)
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then ' Verificamos si la conexion esta cerrada
            conn.Open() ' Abrimos la conexion
        End If

        comm.CommandText = "delete from tb_notaeletronica_escrituracao WHERE id = " & IDEscrituracao
        comm.ExecuteNonQuery()
        comm.CommandText = "delete from tb_notaeletronica_escrituracao_trib WHERE id_escrituracao = " & IDEscrituracao
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds GridItens from the saved items of an entry. Cells are added by position in the
    ''' order tributo, descricao, valor_base, aliquota, valor, correcao, multa, juros,
    ''' valor_atualizado, the same order AdicionaItem uses. This order must match the grid's
    ''' columns. Values are stored as text, which AtualizaValores and SomarGrid convert when they
    ''' read them.
    ''' </summary>
    Public Sub CarregaItens(ByVal IDEscrituracao As Integer)
        Dim dsitens As New DataSet
        Dim cmditens As New SqlClient.SqlDataAdapter("Select * from tb_notaeletronica_escrituracao_trib where id_escrituracao = @id_escrituracao", conn)
        cmditens.SelectCommand.Parameters.Add("@id_escrituracao", SqlDbType.Int).Value = IDEscrituracao
        cmditens.Fill(dsitens)

        Frm_NotaEletronica_Escrituracao.GridItens.Rows.Clear()
        For Each rowitens As DataRow In dsitens.Tables(0).Rows
            Dim rowreceita As New DataGridViewRow
            Dim tributo As New DataGridViewTextBoxCell
            Dim descricao As New DataGridViewTextBoxCell
            Dim valor_base As New DataGridViewTextBoxCell
            Dim aliquota As New DataGridViewTextBoxCell
            Dim valor As New DataGridViewTextBoxCell
            Dim correcao As New DataGridViewTextBoxCell
            Dim multa As New DataGridViewTextBoxCell
            Dim juros As New DataGridViewTextBoxCell
            Dim valor_atualizado As New DataGridViewTextBoxCell

            tributo.Value = rowitens("tributo").ToString
            rowreceita.Cells.Add(tributo)
            ' The description comes from a separate query per row for WkExercicio. A tax not
            ' defined in that exercise shows an empty description, because BuscaNomeTributo
            ' returns "".
            descricao.Value = BuscaNomeTributo(rowitens("tributo"), WkExercicio)
            rowreceita.Cells.Add(descricao)
            valor_base.Value = rowitens("valor_base").ToString
            rowreceita.Cells.Add(valor_base)
            aliquota.Value = rowitens("aliquota").ToString
            rowreceita.Cells.Add(aliquota)
            valor.Value = rowitens("valor").ToString
            rowreceita.Cells.Add(valor)
            correcao.Value = rowitens("correcao").ToString
            rowreceita.Cells.Add(correcao)
            multa.Value = rowitens("multa").ToString
            rowreceita.Cells.Add(multa)
            juros.Value = rowitens("juros").ToString
            rowreceita.Cells.Add(juros)
            valor_atualizado.Value = rowitens("valor_atualizado").ToString
            rowreceita.Cells.Add(valor_atualizado)

            Frm_NotaEletronica_Escrituracao.GridItens.Rows.Add(rowreceita)
            rowreceita = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Recalculates correction, fine and interest for each grid item, for a payment on data against
    ''' due date vencimento. It writes the results into the row and then refreshes the totals
    ''' through SomarGrid. It returns "" or, on any exception, "Erro".
    ''' </summary>
    Public Function AtualizaValores(data As Date, vencimento As Date)
        Dim valor_correcao_iss As Decimal = 0
        Dim valor_multa_iss As Decimal = 0
        Dim valor_juros_iss As Decimal = 0
        Dim valor_atualizado_iss As Decimal = 0
        Dim valor_total_iss As Decimal = 0
        Dim diasmulta As Integer = 0
        Dim dataRecolhimento As Date = data
        Try

            For Each RowGrid As DataGridViewRow In Frm_NotaEletronica_Escrituracao.GridItens.Rows
                ' A row is recalculated only when the payment is after the due date, the tax code
                ' is not "99" and the value is positive. The late-bound comparison works whether
                ' the cell holds the code as an Integer (from AdicionaItem) or as text (from
                ' CarregaItens). And evaluates all three parts, so CDec runs on every row; a
                ' non-numeric valor aborts the loop with "Erro" and leaves earlier rows already
                ' changed.
                If dataRecolhimento > vencimento And RowGrid.Cells("tributo").Value <> "99" And CDec(RowGrid.Cells("valor").Value) > 0 Then


                    valor_total_iss = RowGrid.Cells("valor").Value
                    ' Correction runs from vencimento to the payment date on the plain item value.
                    ' The fine is then computed on value plus correction.
                    valor_correcao_iss = objGeral.CalculaCorrecao(vencimento, dataRecolhimento, valor_total_iss)


                    valor_atualizado_iss = valor_total_iss + valor_correcao_iss

                    'MULTA
                    diasmulta = DateDiff(DateInterval.Day, vencimento, dataRecolhimento)
                    ' A payment one or two days late, when the due date falls on a Saturday or
                    ' Sunday, counts as zero fine days. For example, a Saturday due date paid on
                    ' Monday gives DateDiff 2, which becomes 0. Correction and interest still
                    ' receive the real dates.
                    If diasmulta <= 2 Then
                        If Weekday(vencimento) = vbSaturday Or Weekday(vencimento) = vbSunday Then
                            diasmulta = 0
                        End If
                    End If
                    valor_multa_iss = objGeral.CalculaMulta(vencimento, dataRecolhimento, valor_atualizado_iss, diasmulta, "", 0, valor_total_iss)
                    valor_atualizado_iss = valor_atualizado_iss + valor_multa_iss

                    ' If the first character of WkAcumulaMulta is "1", interest is computed
                    ' without the fine; otherwise the fine is included. With value 100, correction
                    ' 2 and fine 5.10, interest is based on 102 in the first case and on 107.10 in
                    ' the second.
                    If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                        valor_juros_iss = objGeral.CalculaJuros(vencimento, dataRecolhimento, valor_atualizado_iss - valor_multa_iss, diasmulta, "", 0)
                    Else
                        valor_juros_iss = objGeral.CalculaJuros(vencimento, dataRecolhimento, valor_atualizado_iss, diasmulta, "", 0)
                    End If
                    ' Continuing the example, an interest of 1 gives a valor_atualizado of 100 + 2
                    ' + 5.10 + 1 = 108.10 for the row.
                    valor_atualizado_iss = valor_atualizado_iss + valor_juros_iss


                    RowGrid.Cells("correcao").Value = valor_correcao_iss
                    RowGrid.Cells("multa").Value = valor_multa_iss
                    RowGrid.Cells("juros").Value = valor_juros_iss
                    RowGrid.Cells("valor_atualizado").Value = valor_atualizado_iss
                Else
                    If RowGrid.Cells("tributo").Value <> "99" Then
                        RowGrid.Cells("correcao").Value = 0
                        RowGrid.Cells("multa").Value = 0
                        RowGrid.Cells("juros").Value = 0
                        RowGrid.Cells("valor_atualizado").Value = RowGrid.Cells("valor").Value
                    End If
                    diasmulta = 0
                    valor_correcao_iss = 0
                    valor_multa_iss = 0
                    valor_juros_iss = 0
                    valor_atualizado_iss = valor_total_iss
                End If
            Next
            ' The totals are refreshed only after every row succeeds. An exception skips
            ' SomarGrid, so the total boxes can then disagree with the rows.
            SomarGrid()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Sums valor, correcao, multa and juros over all grid rows into the total boxes. TxtValorTotal
    ''' is the sum of all four. Text cells are converted to Decimal with the current culture, and an
    ''' empty or non-numeric cell throws. Example: rows 100/2/5.10/1 and 50/0/0/0 give ISS 150,
    ''' correction 2, fine 5.10, interest 1 and a total of 158.10.
    ''' </summary>
    Public Sub SomarGrid()
        Dim valor_total_iss As Decimal = 0
        Dim valor_correcao_iss As Decimal = 0
        Dim valor_multa_iss As Decimal = 0
        Dim valor_juros_iss As Decimal = 0

        For Each RowGrid As DataGridViewRow In Frm_NotaEletronica_Escrituracao.GridItens.Rows
            valor_total_iss += RowGrid.Cells("valor").Value
            valor_correcao_iss += RowGrid.Cells("correcao").Value
            valor_multa_iss += RowGrid.Cells("multa").Value
            valor_juros_iss += RowGrid.Cells("juros").Value
        Next

        ' The Decimal totals become text in the current culture's number format.
        Frm_NotaEletronica_Escrituracao.txtValorTotalISS.Text = valor_total_iss
        Frm_NotaEletronica_Escrituracao.txtCorrecaoISS.Text = valor_correcao_iss
        Frm_NotaEletronica_Escrituracao.txtMultaISS.Text = valor_multa_iss
        Frm_NotaEletronica_Escrituracao.txtJurosISS.Text = valor_juros_iss
        Frm_NotaEletronica_Escrituracao.TxtValorTotal.Text = valor_total_iss + valor_correcao_iss + valor_juros_iss + valor_multa_iss
    End Sub
    ''' <summary>
    ''' Appends one item row in the same positional cell order that CarregaItens uses. The values
    ''' keep their numeric types here, while CarregaItens stores text. The method checks nothing;
    ''' VerificaTributo is the separate duplicate test.
    ''' </summary>
    Public Sub AdicionaItem(tributo As Integer, descricao As String, valor As Decimal, valor_base As Decimal, aliquota As Decimal, correcao As Decimal, multa As Decimal, juros As Decimal, valor_atualizado As Decimal)
        Dim rowreceita As New DataGridViewRow
        Dim tributo_col As New DataGridViewTextBoxCell
        Dim descricao_col As New DataGridViewTextBoxCell
        Dim valor_base_col As New DataGridViewTextBoxCell
        Dim aliquota_col As New DataGridViewTextBoxCell
        Dim valor_col As New DataGridViewTextBoxCell
        Dim correcao_col As New DataGridViewTextBoxCell
        Dim multa_col As New DataGridViewTextBoxCell
        Dim juros_col As New DataGridViewTextBoxCell
        Dim valor_atualizado_col As New DataGridViewTextBoxCell

        tributo_col.Value = tributo
        rowreceita.Cells.Add(tributo_col)
        descricao_col.Value = descricao
        rowreceita.Cells.Add(descricao_col)
        valor_base_col.Value = valor_base
        rowreceita.Cells.Add(valor_base_col)
        aliquota_col.Value = aliquota
        rowreceita.Cells.Add(aliquota_col)
        valor_col.Value = valor
        rowreceita.Cells.Add(valor_col)
        correcao_col.Value = correcao
        rowreceita.Cells.Add(correcao_col)
        multa_col.Value = multa
        rowreceita.Cells.Add(multa_col)
        juros_col.Value = juros
        rowreceita.Cells.Add(juros_col)
        valor_atualizado_col.Value = valor_atualizado
        rowreceita.Cells.Add(valor_atualizado_col)

        Frm_NotaEletronica_Escrituracao.GridItens.Rows.Add(rowreceita)
        rowreceita = Nothing
    End Sub
    ''' <summary>
    ''' Returns the description of a tax for the given exercise under system 88. It returns "" when
    ''' the tax is missing, when the description is null, or when the query fails.
    ''' </summary>
    Function BuscaNomeTributo(Tributo As Integer, exercicio As Integer)
        Try
            Dim descricao As String = ""
            Dim dset As New DataSet
            Dim daimoveis As New SqlClient.SqlDataAdapter("Select descricao from tb_tributos where exercicio = @exercicio and sistema = 88 and tributo = @tributo", conn)
            daimoveis.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            daimoveis.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            daimoveis.Fill(dset)
            Dim rowI As DataRow = dset.Tables(0).Rows(0)

            If Not IsDBNull(rowI.Item("descricao")) Then
                descricao = rowI.Item("descricao").ToString
            End If
            Return descricao
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns "Erro" when the grid already has a row with this tax code, and "" otherwise. The
    ''' loop checks every row even after a match, and the result is the same. The late-bound
    ''' equality matches the text "5" and the Integer 5 alike.
    ''' </summary>
    Public Function VerificaTributo(Tributo As Integer)
        Dim retorno As String = ""
        For Each RowGrid As DataGridViewRow In Frm_NotaEletronica_Escrituracao.GridItens.Rows
            If RowGrid.Cells("tributo").Value = Tributo Then
                retorno = "Erro"

            End If
        Next
        If retorno = "Erro" Then
            Return "Erro"
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Resets the whole form: the header, both taxpayer combos, the tax inputs, the item grid, the
    ''' totals and the consultation filters. All date pickers go back to Today.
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
    ''' Counts the active, not logically deleted, entries with the same taxpayer and invoice number.
    ''' The count comes back as text: "0" when there are none, or "Erro" on failure. Callers
    ''' therefore compare the result as a string.
    ''' </summary>
    Public Function VerificaChave(contribuinte As Integer, numero_nota As String) As String
        Dim quantidade As String = 0
        Try
            Dim comm As New SqlClient.SqlCommand("Select count(*) from tb_notaeletronica_escrituracao where contribuinte = @contribuinte and numero_nota=@numero_nota and data_exclusao is null", conn)
            comm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            comm.Parameters.Add("@numero_nota", SqlDbType.VarChar, 15).Value = numero_nota

            If conn.State = ConnectionState.Closed Then ' Verificamos si la conexion esta cerrada
                conn.Open() ' Abrimos la conexion
            End If
            quantidade = comm.ExecuteScalar
            conn.Close()
        Catch ex As Exception
            quantidade = "Erro"
        End Try
        Return quantidade
    End Function
    ''' <summary>
    ''' Stamps data_exclusao on every entry whose cpfcnpj equals the given number, however many
    ''' match. Unlike ExclusaoGuia, it records no user.
    ''' </summary>
    Public Sub ExclusaoEscrituracao(cpfcnpj As Double)
        Dim comm2 As New SqlClient.SqlCommand("", conn)
        comm2.CommandText = "UPDATE tb_notaeletronica_escrituracao SET data_exclusao = @data_exclusao WHERE cpfcnpj = " & cpfcnpj
        comm2.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        If conn.State = ConnectionState.Closed Then ' Verificamos si la conexion esta cerrada
            conn.Open() ' Abrimos la conexion
        End If
        comm2.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Builds the consultation query, binds the result to grid, and then sets widths and headers.
    ''' Logically deleted entries are always excluded and rows are ordered by emission date. The
    ''' cpfcnpj argument is matched against the contribuinte column. The guia argument is matched
    ''' against the entry id.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DataGridView, datainicial As String, datafinal As String, cpfcnpj As String, guia As String)
        Try
            Dim dset As New DataSet
            Dim sComando As String
            ' In VB a String compares equal to Nothing when it is empty, so this test is true for
            ' both null and "".
            If cpfcnpj = "" Or cpfcnpj = Nothing Then
                sComando = "SELECT dbo.tb_notaeletronica_escrituracao.id,dbo.tb_notaeletronica_escrituracao.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_notaeletronica_escrituracao.data_emissao, dbo.tb_notaeletronica_escrituracao.numero_nota, dbo.tb_notaeletronica_escrituracao.serie_nf, dbo.tb_notaeletronica_escrituracao.valor_total_iss, dbo.tb_notaeletronica_escrituracao.correcao_iss, dbo.tb_notaeletronica_escrituracao.multa_iss, dbo.tb_notaeletronica_escrituracao.juros_iss, dbo.tb_notaeletronica_escrituracao.valor_total_nota, dbo.tb_notaeletronica_escrituracao.valor_recolher FROM dbo.tb_notaeletronica_escrituracao LEFT JOIN dbo.tb_contribuinte ON dbo.tb_notaeletronica_escrituracao.contribuinte = dbo.tb_contribuinte.codigo WHERE dbo.tb_notaeletronica_escrituracao.data_exclusao is null"
            Else
                sComando = "SELECT dbo.tb_notaeletronica_escrituracao.id,dbo.tb_notaeletronica_escrituracao.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_notaeletronica_escrituracao.data_emissao, dbo.tb_notaeletronica_escrituracao.numero_nota, dbo.tb_notaeletronica_escrituracao.serie_nf, dbo.tb_notaeletronica_escrituracao.valor_total_iss, dbo.tb_notaeletronica_escrituracao.correcao_iss, dbo.tb_notaeletronica_escrituracao.multa_iss, dbo.tb_notaeletronica_escrituracao.juros_iss, dbo.tb_notaeletronica_escrituracao.valor_total_nota, dbo.tb_notaeletronica_escrituracao.valor_recolher FROM dbo.tb_notaeletronica_escrituracao LEFT JOIN dbo.tb_contribuinte ON dbo.tb_notaeletronica_escrituracao.contribuinte = dbo.tb_contribuinte.codigo WHERE dbo.tb_notaeletronica_escrituracao.data_exclusao is null and dbo.tb_notaeletronica_escrituracao.contribuinte = @contribuinte"
            End If
            ' Both dates are needed for the data_recolhimento range; a single date adds no filter.
            If datainicial <> "" And datafinal <> "" Then
                sComando = sComando & " and (dbo.tb_notaeletronica_escrituracao.data_recolhimento BETWEEN @datainicial and @datafinal )"
            End If
            If guia <> "" Then
                sComando = sComando & " and  dbo.tb_notaeletronica_escrituracao.id = @guia"
            End If
            sComando = sComando & " ORDER BY dbo.tb_notaeletronica_escrituracao.data_emissao"
            Dim wcmd4 As New SqlClient.SqlCommand(sComando, conn)
            If Not (cpfcnpj = "" Or cpfcnpj = Nothing) Then
                wcmd4.Parameters.AddWithValue("@contribuinte", cpfcnpj)
            End If
            If datainicial <> "" And datafinal <> "" Then
                ' The text is read as dd/mm/yyyy and rearranged into yyyy/mm/dd. Mid(…,7,4) takes
                ' the year, Mid(…,3,4) takes "/mm/", and Mid(…,1,2) takes the day. AddWithValue
                ' sends the result as text, so the server converts it to a date.
                wcmd4.Parameters.AddWithValue("@datainicial", Mid(datainicial, 7, 4) & Mid(datainicial, 3, 4) & Mid(datainicial, 1, 2))
                wcmd4.Parameters.AddWithValue("@datafinal", Mid(datafinal, 7, 4) & Mid(datafinal, 3, 4) & Mid(datafinal, 1, 2))
            End If
            If guia <> "" Then
                wcmd4.Parameters.AddWithValue("@guia", guia)
            End If

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim dataAdapter As New SqlClient.SqlDataAdapter(wcmd4)

                dset.EnforceConstraints = False 'não pode haver duplicação ja exigida pelo banco de dados

                dataAdapter.Fill(dset) 'enche a data adapter

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch excpt As Exception
                ' Other errors during the read show a message box, after which dset has no table.
                ' The dset.Tables(0) access below then throws, and the outer Catch ends the method
                ' silently with the grid unchanged.
                MsgBox(excpt.Message)
            Finally
                ' conn was opened explicitly, so Fill leaves it open; this Finally is what closes
                ' it.
                conn.Close()
                wcmd4.Dispose()
            End Try
            'fim lê

            grid.DataSource = dset  'preenche o grid  com dataset populado
            ' A DataTable's ToString is its TableName, which Fill sets to "Table" for the first
            ' result.
            grid.DataMember = dset.Tables(0).ToString
            'formata o grid abaixo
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
        Catch excpt As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clears the form, loads one saved entry by id into the header fields, then fills the items
    ''' through CarregaItens. The method has no Try, so a missing id makes Rows(0) throw to the
    ''' caller after the form has already been cleared.
    ''' </summary>
    Public Sub Carregar(numero_guia As Integer)
        Limpar()

        Dim dstms As New DataSet()
        Dim cmdtms As New SqlClient.SqlDataAdapter("Select * from tb_notaeletronica_escrituracao where id = @numero_guia", conn)
        cmdtms.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia
        cmdtms.Fill(dstms)
        Dim rows As DataRow = dstms.Tables(0).Rows(0)
        ' Any tipo other than "PRESTADOR", including an empty one, selects Tomador. Both radio
        ' buttons are set explicitly.
        If rows("tipo").ToString = "PRESTADOR" Then
            Frm_NotaEletronica_Escrituracao.RaTomador.Checked = False
            Frm_NotaEletronica_Escrituracao.RaPrestador.Checked = True
        Else
            Frm_NotaEletronica_Escrituracao.RaPrestador.Checked = False
            Frm_NotaEletronica_Escrituracao.RaTomador.Checked = True
        End If
        Frm_NotaEletronica_Escrituracao.TxtGuia.Text = rows("id").ToString
        Frm_NotaEletronica_Escrituracao.TxtContribuinte.Text = rows("contribuinte").ToString
        Frm_NotaEletronica_Escrituracao.CmbContribuinte.SelectedValue = CInt(rows("contribuinte"))
        Frm_NotaEletronica_Escrituracao.txtNumeroNota.Text = rows("numero_nota").ToString
        Frm_NotaEletronica_Escrituracao.txtSerieNota.Text = rows("serie_nf").ToString
        Frm_NotaEletronica_Escrituracao.txtValorTotalNota.Text = rows("valor_total_nota").ToString
        Frm_NotaEletronica_Escrituracao.dtpDataEmissao.Value = rows("data_emissao")
        Frm_NotaEletronica_Escrituracao.dtpDataRecolhimentoGuia.Value = rows("data_recolhimento")
        Frm_NotaEletronica_Escrituracao.TxtCpfCnpj1.Text = rows("cpfcnpj1").ToString
        Frm_NotaEletronica_Escrituracao.TxtNome.Text = rows("nome").ToString
        Frm_NotaEletronica_Escrituracao.TxtVencimento.Value = rows("vencimento")
        Frm_NotaEletronica_Escrituracao.TxtObservacao.Text = rows("observacoes").ToString
        Frm_NotaEletronica_Escrituracao.txtValorTotalISS.Text = rows("valor_total_iss").ToString
        Frm_NotaEletronica_Escrituracao.txtCorrecaoISS.Text = rows("correcao_iss").ToString
        Frm_NotaEletronica_Escrituracao.txtMultaISS.Text = rows("multa_iss").ToString
        Frm_NotaEletronica_Escrituracao.txtJurosISS.Text = rows("juros_iss").ToString
        ' The totals show the stored header values rather than a SomarGrid sum, so they reflect
        ' what was saved.
        Frm_NotaEletronica_Escrituracao.TxtValorTotal.Text = rows("valor_recolher").ToString

        CarregaItens(numero_guia)
    End Sub

    ''' <summary>
    ''' Moves an existing slip to a new payment date. The grid must already hold recalculated items,
    ''' because those rows are saved again and the form's taxpayer and total are used. The header
    ''' and financeiro rows receive correcao, multa, juros and valor_recolher from the parameters.
    ''' It returns "", or "Erro" when a step throws (after a message box) or GravaItensSeq fails.
    ''' </summary>
    Function atualiza_escrituracao(id As Integer, dt_recolhimento_ant As Date, dt_recolhimento As Date, correcao As Decimal, multa As Decimal, juros As Decimal, valor_recolher As Decimal)
        Dim NossoNumero As Integer = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wvencimento As Date

        Try

            Dim ds As New DataSet
            Dim cmd As New SqlClient.SqlDataAdapter("Select ano,mes,vencimento from tb_cadastro_financeiro where sistema=88 and seqsistema=@id", conn)
            cmd.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            cmd.Fill(ds)
            ' If no financeiro row exists for this id under system 88, Rows(0) throws before
            ' anything is written. When there are several rows, only the first supplies ano and
            ' mes.
            Dim rowI As DataRow = ds.Tables(0).Rows(0)

            If Not IsDBNull(rowI.Item("ano")) Then
                wano = rowI.Item("ano").ToString
            End If
            If Not IsDBNull(rowI.Item("mes")) Then
                wmes = rowI.Item("mes").ToString
            End If
            If Not IsDBNull(rowI.Item("vencimento")) Then
                wvencimento = rowI.Item("vencimento").ToString
            End If

            ' The nosso número is fetched and recorded with TxtContribuinte and TxtValorTotal from
            ' the form, before any item changes. If a later step fails, this record stays.
            NossoNumero = objGeral.BuscaNossoNumero()
            objGeral.GravarTbNossoNumero(Frm_NotaEletronica_Escrituracao.TxtContribuinte.Text, 88, id, wano, wmes, 1, 0, 0, Frm_NotaEletronica_Escrituracao.TxtValorTotal.Text, dt_recolhimento, NossoNumero)
            Dim comm2 As New SqlClient.SqlCommand("", conn)
            ' This history copy must run before the item delete below, because it reads the very
            ' rows that are then removed. Each copied row gets GETDATE(), WkCodUsuario, and
            ' dt_recolhimento_ant as the payment date in force before the change.
            comm2.CommandText = "INSERT INTO tb_notaeletronica_escrituracao_alteracoes(data_alteracao,usuario,id_escrituracao,data_recolhimento,tributo,valor_ant,correcao_ant,multa_ant,juros_ant,valor_atualizado_ant)" & " SELECT GETDATE()," & WkCodUsuario & "," & id & ",@recolhimento,tributo,valor,correcao,multa,juros,valor_atualizado FROM tb_notaeletronica_escrituracao_trib where id_escrituracao = " & id
            comm2.Parameters.Add("@recolhimento", SqlDbType.Date).Value = dt_recolhimento_ant
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm2.ExecuteNonQuery()
            conn.Close()

            comm2.Parameters.Clear()
            comm2.CommandText = "delete FROM tb_notaeletronica_escrituracao_trib where id_escrituracao = " & id
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm2.ExecuteNonQuery()
            conn.Close()

            ' GravaItens reads GridItens, so the new item values come from the form, not from the
            ' correcao, multa and juros parameters.
            GravaItens(id)
            Frm_NotaEletronica_Escrituracao.dtpDataRecolhimentoGuia.Text = dt_recolhimento

            comm2.Parameters.Clear()
            comm2.CommandText = "UPDATE tb_notaeletronica_escrituracao SET correcao_iss = @correcao_iss,multa_iss=@multa_iss,juros_iss=@juros_iss,data_recolhimento=@data_recolhimento,valor_recolher=@valor_recolher WHERE id = @id"
            comm2.Parameters.Add("@id", SqlDbType.Int).Value = id
            comm2.Parameters.Add("@correcao_iss", SqlDbType.Decimal).Value = correcao
            comm2.Parameters.Add("@multa_iss", SqlDbType.Decimal).Value = multa
            comm2.Parameters.Add("@juros_iss", SqlDbType.Decimal).Value = juros
            comm2.Parameters.Add("@valor_recolher", SqlDbType.Decimal).Value = valor_recolher
            comm2.Parameters.Add("@data_recolhimento", SqlDbType.Date).Value = dt_recolhimento
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm2.ExecuteNonQuery()
            conn.Close()

            comm2.Parameters.Clear()
            ' The financeiro row's vencimento becomes the new payment date, valor becomes the
            ' total to collect, and it gets the new nosso número.
            comm2.CommandText = "UPDATE tb_cadastro_financeiro SET nossonumero=@nossonumero, valor = @valor,vencimento=@vencimento,correcao_parcelamento=@correcao_iss,multa_parcelamento=@multa_iss,juros_parcelamento=@juros_iss WHERE seqsistema = @id and sistema=88"
            comm2.Parameters.Add("@id", SqlDbType.Int).Value = id
            comm2.Parameters.Add("@correcao_iss", SqlDbType.Decimal).Value = correcao
            comm2.Parameters.Add("@multa_iss", SqlDbType.Decimal).Value = multa
            comm2.Parameters.Add("@juros_iss", SqlDbType.Decimal).Value = juros
            comm2.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor_recolher
            comm2.Parameters.Add("@vencimento", SqlDbType.Date).Value = dt_recolhimento
            comm2.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = NossoNumero

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm2.ExecuteNonQuery()
            conn.Close()

            comm2.Parameters.Clear()
            ' Only unpaid seq rows are removed. Paid ones stay, and GravaItensSeq then adds a
            ' fresh row for every item.
            comm2.CommandText = "delete FROM tb_cadastro_financeiro_seq where seqsistema = " & id & " and sistema=88 and pagamento is null"
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm2.ExecuteNonQuery()
            conn.Close()

            ' GravaItensSeq uses dt_recolhimento as the due date and the year and month of
            ' dt_recolhimento_ant. Its "Erro" is passed on to the caller.
            If GravaItensSeq(id, dt_recolhimento, dt_recolhimento_ant) = "Erro" Then Return "Erro"
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Sets the due date and generation date on the tb_nossonumero rows of one slip under system
    ''' 88. It has no Return, so it yields Nothing, and it has no Try, so database errors reach the
    ''' caller.
    ''' </summary>
    Function atualiza_nossonumero(seqsistema As Double, vencimento As Date, movimento As Date)
        Dim comm2 As New SqlClient.SqlCommand("", conn)
        comm2.CommandText = "UPDATE tb_nossonumero SET vencimento = @vencimento,data_geracao=@movimento WHERE seqsistema = @id and sistema=88"
        comm2.Parameters.Add("@id", SqlDbType.BigInt).Value = seqsistema
        comm2.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        comm2.Parameters.Add("@movimento", SqlDbType.DateTime).Value = movimento
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm2.ExecuteNonQuery()
        conn.Close()

    End Function

End Class
