' Backs the tax-bill (guia) form FrmReceitas_Diversas: it fills its combo boxes, loads and clears
' its fields, and reads and writes bills and their items through the shared connection conn. Most
' database methods open conn only if it is closed and close it again after their command. The
' usual write order is Gravar, which saves the header and the grid items. Next comes GravaFinanSeq
' or GravaItensSeq, which turn each saved item into per-installment rows in
' tb_cadastro_financeiro_seq. Last comes GravaFinan, which sums those rows per installment into
' tb_cadastro_financeiro. DeletaFinanSeq removes those financial rows again, and ExclusaoGuia only
' marks a bill as excluded.
Imports System.Data.SqlClient
Imports System.Data.OleDb
''' <summary>
''' Reads and writes the form's controls directly, so an instance is useful only while
''' FrmReceitas_Diversas and its grid columns (tributo, quantidade, base, aliquota, valor) exist as
''' named here.
''' </summary>
Public Class dbReceitas_Diversas
    ''' <summary>
    ''' Holds the dbGeral instance whose installment and financial-record methods GravaItensSeq,
    ''' GravaFinan and GravaFinanSeq call.
    ''' </summary>
    Protected objGeral As dbGeral
    ''' <summary>
    ''' Creates the dbGeral helper up front, so the installment methods can use objGeral without a
    ''' null check.
    ''' </summary>
    Public Sub New()
        objGeral = New dbGeral()
    End Sub
    ''' <summary>
    ''' Binds CmbTributo to the taxes of the current exercise (WkExercicio) with system code 6,
    ''' ordered by description; any error is swallowed and leaves the combo as it was.
    ''' </summary>
    Public Sub AlimentaTributo()
        Try
            ' The display column is built in SQL as "code - description". CAST to varchar without
            ' a length yields at most 30 characters, so longer descriptions appear shortened in
            ' the combo.
            Dim DaComp As New SqlDataAdapter("SELECT  tributo,(cast(tributo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12   FROM tb_tributos where exercicio = @exercicio and  sistema = 6 order by descricao", conn)
            DaComp.SelectCommand.Parameters.AddWithValue("@exercicio", WkExercicio)
            Dim DsComp As New DataSet()
            DaComp.Fill(DsComp)
            ' Binding to the DefaultView while SelectedValue reads the tributo column lets callers
            ' get the numeric code back from the combo.
            FrmReceitas_Diversas.CmbTributo.DataSource = DsComp.Tables(0).DefaultView
            FrmReceitas_Diversas.CmbTributo.DisplayMember = "coluna12"
            FrmReceitas_Diversas.CmbTributo.ValueMember = "tributo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Counts the bill's financial rows for this taxpayer under system 6 that are either paid or
    ''' already entered as debt; zero means none of its rows are settled. The result is returned as
    ''' the raw count.
    ''' </summary>
    Public Function VerificaPagamento(contribuinte As Double, numero_guia As Double, ano As Integer, mes As Integer)
        Dim ret As Integer
        Dim Cmd As New SqlCommand("", conn)
        Cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where contribuinte=@contribuinte and seqsistema = @numero_guia AND sistema = 6 and (not pagamento is null or not data_inscricao_divida is null)"
        Cmd.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        Cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        Cmd.Connection = conn
        ' The connection is shared, so it is opened only when closed and closed right after the
        ' scalar is read.
        If conn.State = ConnectionState.Closed Then conn.Open()
        ret = Cmd.ExecuteScalar()
        conn.Close()
        Return ret
    End Function
    ''' <summary>
    ''' Fills CmbContribuinte with taxpayers that have no exclusion date, showing the name and
    ''' holding the code as the value; failures are ignored.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim DaComp As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim DsComp As New DataSet()
            DaComp.Fill(DsComp)
            FrmReceitas_Diversas.CmbContribuinte.DataSource = DsComp.Tables(0).DefaultView
            FrmReceitas_Diversas.CmbContribuinte.DisplayMember = "nome"
            FrmReceitas_Diversas.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Soft-deletes a bill: the row stays in tb_receitas_diversas with the current time and
    ''' WkCodUsuario stamped, and AlimentaGrid hides it unless excluded bills are asked for.
    ''' </summary>
    Public Sub ExclusaoGuia(id As Double)
        Dim ExCmd As New SqlCommand("", conn)
        ExCmd.CommandText = "UPDATE tb_receitas_diversas SET data_exclusao = @data_exclusao,usuario_exclusao=@usuario_exclusao WHERE numero_guia = @numero_guia"
        ExCmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        ExCmd.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
        ExCmd.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = id
        If conn.State = ConnectionState.Closed Then conn.Open()
        ExCmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Removes the bill's financial data in two steps, only for rows with cddivida = 0 under system
    ''' 6.
    ''' </summary>
    Public Sub DeletaFinanSeq(contribuinte As Double, numero_guia As Double, ano As Integer, mes As Integer)
        Dim ExCmd As New SqlCommand("", conn)
        ExCmd.Dispose()
        ' The seq rows are found by joining on the full financial key (system, seq, year, month,
        ' installment, debt and sub-debt). This delete must therefore run before the financial
        ' rows are removed, or the join would match nothing.
        ExCmd.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON(finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida) " &
            " WHERE finan.contribuinte=@contribuinte and finan.seqsistema = @seqsistema and finan.sistema=6 and finan.cddivida=0"
        ExCmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = numero_guia
        ExCmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        ExCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ExCmd.ExecuteNonQuery()
        conn.Close()

        ExCmd.Dispose()
        ' The command still carries @seqsistema and @contribuinte from the first statement, so
        ' this one binds the same values under new names instead of adding duplicates.
        ExCmd.CommandText = "DELETE from tb_cadastro_financeiro " &
            " WHERE contribuinte=@contribuinte1 and seqsistema = @seqsistema1 AND sistema=6 and cddivida=0"
        ExCmd.Parameters.Add("@seqsistema1", SqlDbType.BigInt).Value = numero_guia
        ExCmd.Parameters.Add("@contribuinte1", SqlDbType.BigInt).Value = contribuinte
        ExCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ExCmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Same taxpayer list as AlimentaContribuinte, bound to the query-side combo
    ''' CmbContribuinteCons.
    ''' </summary>
    Public Sub AlimentaContribuinteCons()
        Try
            Dim DaComp As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim DsComp As New DataSet()
            DaComp.Fill(DsComp)
            FrmReceitas_Diversas.CmbContribuinteCons.DataSource = DsComp.Tables(0).DefaultView
            FrmReceitas_Diversas.CmbContribuinteCons.DisplayMember = "nome"
            FrmReceitas_Diversas.CmbContribuinteCons.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clears the address fields, then fills them from the taxpayer row. It returns "" on success,
    ''' and "Erro" on any exception, including when no row exists. In that case the fields stay
    ''' cleared.
    ''' </summary>
    Public Function BuscaContribuinte(Contribuinte As Integer)
        Try
            LimparDadosContribuinte()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            ' Rows(0) throws when the code is not found, which the Catch turns into "Erro".
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("logradouro")) Then FrmReceitas_Diversas.TxtEndereco.Text = row("logradouro").ToString
            If Not IsDBNull(row("bairro")) Then FrmReceitas_Diversas.TxtBairro.Text = row("bairro").ToString
            ' UF and city are selected by their numeric ids; a null column leaves the cleared
            ' selection in place.
            If Not IsDBNull(row("uf")) Then FrmReceitas_Diversas.CmbUf.SelectedValue = CInt(row("uf"))
            If Not IsDBNull(row("cidade")) Then FrmReceitas_Diversas.CmbCidade.SelectedValue = CInt(row("cidade"))
            If Not IsDBNull(row("cep")) Then FrmReceitas_Diversas.TxtCep.Text = row("cep").ToString
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Resets the item-entry fields to neutral values: quantity 1 and zero money values in the
    ''' form's comma-decimal text.
    ''' </summary>
    Public Sub LimparDadosTributo()
        FrmReceitas_Diversas.TxtValor.Text = "0,00"
        FrmReceitas_Diversas.TxtQuantidade.Text = "1"
        FrmReceitas_Diversas.TxtValorBase.Text = "0,00"
        FrmReceitas_Diversas.TxtAliquota.Text = "0,00"
    End Sub
    Public Sub LimparTributo()
        FrmReceitas_Diversas.TxtTributo.Text = ""
        FrmReceitas_Diversas.CmbTributo.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Looks up one tax of the current exercise and system 6 and copies its unit value into the
    ''' form. It returns "" on success or "Erro" when the lookup fails or finds no row.
    ''' </summary>
    Public Function BuscaTributo(Tributo As Integer)
        Try
            LimparDadosTributo()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_tributos where exercicio = @exercicio and sistema = 6 and tributo = @tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("valor")) Then FrmReceitas_Diversas.TxtValor.Text = row("valor").ToString
            ' TxtValor keeps the "0,00" set by LimparDadosTributo when the value is null, while
            ' TxtValor1 is set to "0,00" explicitly in that case.
            If Not IsDBNull(row("valor")) Then FrmReceitas_Diversas.TxtValor1.Text = row("valor").ToString Else FrmReceitas_Diversas.TxtValor1.Text = "0,00"
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Clears only the address part of the form; BuscaContribuinte calls it before each lookup so
    ''' stale data from a previous taxpayer never remains.
    ''' </summary>
    Public Sub LimparDadosContribuinte()
        FrmReceitas_Diversas.TxtEndereco.Text = ""
        FrmReceitas_Diversas.TxtBairro.Text = ""
        FrmReceitas_Diversas.CmbUf.SelectedValue = -1
        FrmReceitas_Diversas.CmbCidade.SelectedValue = -1
        FrmReceitas_Diversas.TxtCep.Text = ""
    End Sub
    ''' <summary>
    ''' Binds CmbCidade to the cities of one state, ordered by name; errors are shown in a message
    ''' box instead of being swallowed.
    ''' </summary>
    Public Sub AlimentaCidade(iUFID As Integer)
        Try
            Dim daCidade As New SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            daCidade.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim ds As New DataSet()
            daCidade.Fill(ds)
            FrmReceitas_Diversas.CmbCidade.DataSource = ds.Tables(0).DefaultView
            FrmReceitas_Diversas.CmbCidade.DisplayMember = "CidNome"
            FrmReceitas_Diversas.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub AlimentaUF()
        Try
            Dim daEstado As New SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim ds As New DataSet()
            daEstado.Fill(ds)
            FrmReceitas_Diversas.CmbUf.DataSource = ds.Tables(0).DefaultView
            FrmReceitas_Diversas.CmbUf.DisplayMember = "EstadoSigla"
            FrmReceitas_Diversas.CmbUf.ValueMember = "EstadoID"
            ' After binding, the UF combo's SelectedValue is its first state, so the city list
            ' starts out matching that state.
            AlimentaCidade(FrmReceitas_Diversas.CmbUf.SelectedValue)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Resets every field of the bill form, including the item grid, so Carregar can fill it from a
    ''' clean state.
    ''' </summary>
    Public Sub Limpar()
        FrmReceitas_Diversas.TxtGuia.Text = ""
        FrmReceitas_Diversas.TxtDataEmissao.Value = Now
        FrmReceitas_Diversas.TxtContribuinte.Text = ""
        FrmReceitas_Diversas.CmbContribuinte.SelectedValue = -1
        FrmReceitas_Diversas.CmbContribuinteCons.SelectedValue = -1
        FrmReceitas_Diversas.TxtEndereco.Text = ""
        FrmReceitas_Diversas.TxtBairro.Text = ""
        FrmReceitas_Diversas.CmbUf.SelectedValue = -1
        FrmReceitas_Diversas.CmbCidade.SelectedValue = -1
        FrmReceitas_Diversas.TxtCep.Text = ""
        FrmReceitas_Diversas.TxtTributo.Text = ""
        FrmReceitas_Diversas.CmbTributo.SelectedValue = -1
        FrmReceitas_Diversas.TxtQuantidade.Text = ""
        FrmReceitas_Diversas.TxtValor.Text = "0,00"
        FrmReceitas_Diversas.TxtValor1.Text = "0,00"
        FrmReceitas_Diversas.TxtValorTotal.Text = "0,00"
        FrmReceitas_Diversas.TxtDescricao.Text = ""
        FrmReceitas_Diversas.TxtVencimento.Value = Now
        FrmReceitas_Diversas.TxtQtdParcela.Text = "1"
        FrmReceitas_Diversas.TxtValorBase.Text = "0,00"
        FrmReceitas_Diversas.TxtAliquota.Text = "0,00"
        FrmReceitas_Diversas.TxtImovel.Text = ""
        FrmReceitas_Diversas.GridItens.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Sums the valor cell of every grid row and writes the total into TxtValorTotal. For example,
    ''' rows of 10.50 and 4.50 give 15.00.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim valor As Decimal
        For Each row As DataGridViewRow In FrmReceitas_Diversas.GridItens.Rows
            valor += row.Cells("valor").Value
        Next
        FrmReceitas_Diversas.TxtValorTotal.Text = valor
    End Sub
    ''' <summary>
    ''' Returns "Erro" when the grid already holds an item with this tax code, otherwise "". It is a
    ''' duplicate check before AdicionaItem.
    ''' </summary>
    Public Function VerificaTributo(Tributo As Integer)
        Dim ret As String = ""
        For Each row As DataGridViewRow In FrmReceitas_Diversas.GridItens.Rows
            If row.Cells("tributo").Value = Tributo Then ret = "Erro"
        Next
        If ret = "Erro" Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Looks up id_tipo_arrecadacao for each grid item's tax in the current exercise and returns
    ''' the first non-empty value found, or "" for an empty grid.
    ''' </summary>
    Public Function VerificaTipoArrecadacao()
        Dim TipoConv As String = ""
        Dim TipoConvItem As String = ""
        Dim Tributo As Integer = 0
        Dim strsql As String = ""
        For Each Gr As DataGridViewRow In FrmReceitas_Diversas.GridItens.Rows
            ' TipoConv is empty until a lookup finds a type, so every row up to and including the
            ' first match goes through the Else branch. Only the rows after it are compared, and a
            ' message is shown when a later row's type differs.
            If TipoConv <> "" Then
                Tributo = Gr.Cells.Item("tributo").Value
                strsql = "SELECT id_tipo_arrecadacao FROM tb_tributos where exercicio=@exercicio and sistema=6 and tributo = @tributo"
                Dim Cmd3 As New SqlCommand(strsql, conn)
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim Cmd2 As New SqlCommand(strsql, conn)
                Cmd2.Parameters.AddWithValue("@exercicio", WkExercicio)
                Cmd2.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
                Dim ret As Object = Cmd2.ExecuteScalar
                If Not ret Is Nothing Then
                    TipoConvItem = ret.ToString
                    If TipoConvItem <> TipoConv Then
                        MsgBox("Foram encotrado mais de um convênio de recebimento para os tributos abaixo!")
                    End If
                Else
                    TipoConvItem = ""
                End If
                If Gr.Cells.Item("tributo").Value <> TipoConv Then
                    VerificaTipoArrecadacao = "Erro"
                End If
            Else
                Tributo = Gr.Cells.Item("tributo").Value
                strsql = "SELECT id_tipo_arrecadacao FROM tb_tributos where exercicio=@exercicio and sistema=6 and tributo = @tributo"
                Dim Cmd3 As New SqlCommand(strsql, conn)
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim Cmd2 As New SqlCommand(strsql, conn)
                Cmd2.Parameters.AddWithValue("@exercicio", WkExercicio)
                Cmd2.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
                Dim ret As Object = Cmd2.ExecuteScalar
                If Not ret Is Nothing Then
                    TipoConv = ret.ToString
                Else
                    TipoConv = ""
                End If
            End If
        Next
        ' The connection is left open across the loop's queries and closed once at the end.
        conn.Close()
        Return TipoConv
    End Function
    ''' <summary>
    ''' Saves a new bill header, then its grid items. On success it returns the new numero_guia as
    ''' an Integer; on any failure it returns the string "Erro", so callers must check the type or
    ''' value.
    ''' </summary>
    Public Function Gravar(data_emissao As Date, contribuinte As Integer, valor_total As Decimal, descricao As String, data_vencimento As Date, quantidade_parcela As Integer, imovel As Double)
        Dim Cmd As New SqlCommand("", conn)
        Dim iRetorno As Integer = 0
        Try
            Cmd.CommandText = "INSERT INTO tb_receitas_diversas(data_emissao,contribuinte,valor_total,descricao,data_vencimento,quantidade_parcela,data,usuario,imovel) values (@data_emissao,@contribuinte,@valor_total,@descricao,@data_vencimento,@quantidade_parcela,@data,@usuario,@imovel)"
            Cmd.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
            Cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            Cmd.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
            Cmd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            Cmd.Parameters.Add("@data_vencimento", SqlDbType.Date).Value = data_vencimento
            Cmd.Parameters.Add("@quantidade_parcela", SqlDbType.Int).Value = quantidade_parcela
            Cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            Cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            Cmd.Parameters.Add("@imovel", SqlDbType.BigInt).Value = imovel
            If conn.State = ConnectionState.Closed Then conn.Open()
            iRetorno = Cmd.ExecuteNonQuery()
            ' fIdentity runs on the still-open connection that performed the insert, because
            ' @@IDENTITY is scoped to that session. Closing first could read another session's
            ' value.
            If iRetorno > 0 Then iRetorno = fIdentity()
            conn.Close()
            ' If saving any item fails, DeletaRegistro removes the header and the items already
            ' written, and the rethrow reaches the outer Catch, which returns "Erro".
            Try
                GravaItens(iRetorno)
            Catch
                DeletaRegistro(iRetorno)
                Throw
            End Try
            Return iRetorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Reads the last identity value generated on the current connection; returns -99 if the query
    ''' or the parse fails.
    ''' </summary>
    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet()
            Dim ad As New SqlDataAdapter("Select @@IDENTITY", conn)
            ad.Fill(ds)
            Return Integer.Parse(ds.Tables(0).Rows(0)(0).ToString())
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Inserts one tb_receitas_diversas_tributos row per grid row under the given bill number,
    ''' opening and closing the connection for each row.
    ''' </summary>
    Public Sub GravaItens(NumeroGuia As Integer)
        For Each row As DataGridViewRow In FrmReceitas_Diversas.GridItens.Rows
            Dim GuiaItemCmd As New SqlCommand("", conn)
            ' The INSERT lists no columns, so the values must follow the table's column order:
            ' bill, tax, quantity, value, base, rate.
            GuiaItemCmd.CommandText = "INSERT INTO tb_receitas_diversas_tributos values(@numero_guia,@tributo,@quantidade,@valor,@valor_base,@aliquota)"
            GuiaItemCmd.Parameters.Add("@numero_guia", SqlDbType.Int).Value = NumeroGuia
            GuiaItemCmd.Parameters.Add("@tributo", SqlDbType.Int).Value = row.Cells("tributo").Value
            GuiaItemCmd.Parameters.Add("@quantidade", SqlDbType.Int).Value = row.Cells("quantidade").Value
            GuiaItemCmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = row.Cells("valor").Value
            GuiaItemCmd.Parameters.Add("@valor_base", SqlDbType.Decimal).Value = row.Cells("base").Value
            GuiaItemCmd.Parameters.Add("@aliquota", SqlDbType.Decimal).Value = row.Cells("aliquota").Value
            If conn.State = ConnectionState.Closed Then conn.Open()

            GuiaItemCmd.ExecuteNonQuery()
            GuiaItemCmd = Nothing
            conn.Close()
        Next
    End Sub
    Public Sub DeletaRegistro(numero_guia As Integer)
        Dim ExCmd As New SqlCommand("", conn)
        ExCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ExCmd.CommandText = "delete from tb_receitas_diversas WHERE numero_guia = @numero_guia"
        ExCmd.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia

        ExCmd.ExecuteNonQuery()
        ExCmd.CommandText = "delete from tb_receitas_diversas_tributos WHERE numero_guia = @numero_guia"
        ExCmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Clears the form, then loads a bill header and its items. No Try is used, so an unknown
    ''' number makes Rows(0) throw to the caller.
    ''' </summary>
    Public Sub Carregar(numero_guia As Integer)
        Limpar()
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_receitas_diversas where numero_guia = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)
        FrmReceitas_Diversas.TxtGuia.Text = row("numero_guia").ToString
        FrmReceitas_Diversas.TxtDataEmissao.Value = row("data_emissao")
        FrmReceitas_Diversas.TxtContribuinte.Text = row("contribuinte").ToString
        ' The contribuinte column is converted through Val and CInt so the combo's integer
        ' SelectedValue matches the bound codes.
        FrmReceitas_Diversas.CmbContribuinte.SelectedValue = CInt(Val(row("contribuinte").ToString))
        FrmReceitas_Diversas.TxtValorTotal.Text = row("valor_total").ToString
        FrmReceitas_Diversas.TxtDescricao.Text = row("descricao").ToString
        FrmReceitas_Diversas.TxtVencimento.Value = row("data_vencimento")
        FrmReceitas_Diversas.TxtQtdParcela.Text = row("quantidade_parcela").ToString
        If Not IsDBNull(row("imovel")) Then FrmReceitas_Diversas.TxtImovel.Text = row("imovel").ToString Else FrmReceitas_Diversas.TxtImovel.Text = ""
        ' Must run after TxtVencimento is set, since CarregaItens reads the due date's year to
        ' fetch tax descriptions.
        CarregaItens(numero_guia)
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the saved items of one bill. Cells are added in the grid's column
    ''' order: tax, description, quantity, base, rate, value.
    ''' </summary>
    Public Sub CarregaItens(numero_guia As Integer)
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_receitas_diversas_tributos where numero_guia = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
        da.Fill(ds)
        FrmReceitas_Diversas.GridItens.Rows.Clear()
        For Each row As DataRow In ds.Tables(0).Rows
            Dim linha As New DataGridViewRow
            Dim celTributo As New DataGridViewTextBoxCell
            celTributo.Value = row("tributo").ToString
            linha.Cells.Add(celTributo)
            Dim celDescricao As New DataGridViewTextBoxCell
            ' The description comes from the tax table of the due date's year, not from
            ' WkExercicio; a missing tax gives an empty description.
            celDescricao.Value = BuscaNomeTributo(row("tributo"), Year(FrmReceitas_Diversas.TxtVencimento.Text))
            linha.Cells.Add(celDescricao)
            Dim cellquantidade As New DataGridViewTextBoxCell
            cellquantidade.Value = row("quantidade").ToString
            linha.Cells.Add(cellquantidade)
            Dim cellbase As New DataGridViewTextBoxCell
            cellbase.Value = row("valor_base").ToString
            linha.Cells.Add(cellbase)
            Dim cellaliquota As New DataGridViewTextBoxCell
            cellaliquota.Value = row("aliquota").ToString
            linha.Cells.Add(cellaliquota)
            Dim cellvalor As New DataGridViewTextBoxCell
            cellvalor.Value = row("valor").ToString
            linha.Cells.Add(cellvalor)

            FrmReceitas_Diversas.GridItens.Rows.Add(linha)
            linha = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Appends one item row built from the entry fields, with cells in the same order CarregaItens
    ''' uses, so both paths match the grid's columns.
    ''' </summary>
    Public Sub AdicionaItem(tributo As Integer, descricao As String, quantidade As Integer, valor As Decimal, base As Decimal, aliquota As Decimal)
        Dim linha As New DataGridViewRow
        Dim celTributo As New DataGridViewTextBoxCell
        celTributo.Value = tributo
        linha.Cells.Add(celTributo)
        Dim celDescricao As New DataGridViewTextBoxCell
        celDescricao.Value = descricao
        linha.Cells.Add(celDescricao)
        Dim cellquantidade As New DataGridViewTextBoxCell
        cellquantidade.Value = quantidade
        linha.Cells.Add(cellquantidade)
        Dim cellbase As New DataGridViewTextBoxCell
        cellbase.Value = base
        linha.Cells.Add(cellbase)
        Dim cellaliquota As New DataGridViewTextBoxCell
        cellaliquota.Value = aliquota
        linha.Cells.Add(cellaliquota)
        Dim cellvalor As New DataGridViewTextBoxCell
        cellvalor.Value = valor
        linha.Cells.Add(cellvalor)

        FrmReceitas_Diversas.GridItens.Rows.Add(linha)
        linha = Nothing
    End Sub
    ''' <summary>
    ''' Returns the tax's description for the given exercise and system 6, or "" when there is no
    ''' row, the column is null, or the query fails.
    ''' </summary>
    Public Function BuscaNomeTributo(Tributo As Integer, exercicio As Integer)
        Try
            Dim Ret As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select descricao from tb_tributos where exercicio = @exercicio and sistema = 6 and tributo = @tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("descricao")) Then Ret = row("descricao").ToString
            Return Ret
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Lists bills in the given grid, filtered by optional taxpayer and bill number and by whether
    ''' excluded bills are shown, ordered by issue date.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DataGridView, contribuinte As String, guia As String, excluidas As Boolean)
        Try
            Dim dsVencidos As New DataSet
            Dim SqlComVencidos As String
            If contribuinte = "" Then
                ' tb5 is left-joined, so a bill without a financial row due on its data_vencimento
                ' (a deleted one) is listed too.
                SqlComVencidos = "SELECT tb1.numero_guia,tb1.data_emissao,tb1.data_vencimento,tb5.pagamento,tb1.contribuinte,tb2.nome,tb1.valor_total,tb1.usuario,tb_usuario.usuario as usr,tb1.data_exclusao,tb1.usuario_exclusao,tb4.usuario as usr_exclu, tb1.imovel FROM tb_receitas_diversas as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte = tb2.codigo left join tb_usuario on tb1.usuario=tb_usuario.id LEFT JOIN tb_usuario as tb4 on tb1.usuario_exclusao = tb4.id LEFT JOIN tb_cadastro_financeiro as tb5 on tb1.numero_guia = tb5.seqsistema and tb1.data_vencimento=tb5.vencimento and tb5.sistema=6 " &
                                    " where 1=1"
            Else
                SqlComVencidos = "SELECT tb1.numero_guia,tb1.data_emissao,tb1.data_vencimento,tb5.pagamento,tb1.contribuinte,tb2.nome,tb1.valor_total,tb1.usuario,tb_usuario.usuario as usr,tb1.data_exclusao,tb1.usuario_exclusao,tb4.usuario as usr_exclu, tb1.imovel FROM tb_receitas_diversas as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte = tb2.codigo left join tb_usuario on tb1.usuario=tb_usuario.id LEFT JOIN tb_usuario as tb4 on tb1.usuario_exclusao = tb4.id LEFT JOIN tb_cadastro_financeiro as tb5 on tb1.numero_guia = tb5.seqsistema and tb1.data_vencimento=tb5.vencimento and tb5.sistema=6 " &
                                    " where tb1.contribuinte = @contribuinte"
            End If
            ' Each filter appends an "and" clause to the base WHERE, with its value passed as a
            ' parameter. For example, taxpayer "", bill "57" and excluidas False give "where 1=1
            ' and tb1.numero_guia = @guia and data_exclusao is null order by tb1.data_emissao".
            If guia <> "" Then
                SqlComVencidos = SqlComVencidos & " and tb1.numero_guia = @guia"
            End If
            If excluidas = False Then
                SqlComVencidos = SqlComVencidos & " and data_exclusao is null"
            End If
            SqlComVencidos = SqlComVencidos & " order by tb1.data_emissao"
            Dim cmdVencidosComenvio As New SqlCommand(SqlComVencidos, conn)
            If contribuinte <> "" Then cmdVencidosComenvio.Parameters.AddWithValue("@contribuinte", contribuinte)
            If guia <> "" Then cmdVencidosComenvio.Parameters.AddWithValue("@guia", guia)
            ' A failed Fill shows a message but leaves the DataSet without tables, so Tables(0)
            ' below throws, the outer Catch swallows it, and the grid stays unchanged.
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim aVencidosComenvio As New SqlDataAdapter(cmdVencidosComenvio)
                dsVencidos.EnforceConstraints = False
                aVencidosComenvio.Fill(dsVencidos)

            Catch ex As OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmdVencidosComenvio.Dispose()
            End Try

            grid.DataSource = dsVencidos
            grid.DataMember = dsVencidos.Tables(0).ToString()
            ' Widths and headers are set by index, relying on the thirteen columns of the SELECT
            ' in their listed order; the name and user-name columns get empty headers.
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 70
            grid.Columns(2).Width = 70
            grid.Columns(3).Width = 70
            grid.Columns(4).Width = 70
            grid.Columns(5).Width = 250
            grid.Columns(6).Width = 70
            grid.Columns(7).Width = 50
            grid.Columns(8).Width = 50
            grid.Columns(9).Width = 70
            grid.Columns(10).Width = 50
            grid.Columns(11).Width = 70
            grid.Columns(12).Width = 100
            grid.Columns(0).HeaderText = "Guia"
            grid.Columns(1).HeaderText = "Emissão"
            grid.Columns(2).HeaderText = "Vencimento"
            grid.Columns(3).HeaderText = "Pagto."
            grid.Columns(4).HeaderText = "Cod. Contri."
            grid.Columns(5).HeaderText = ""
            grid.Columns(6).HeaderText = "Valor"
            grid.Columns(7).HeaderText = "Usr. Emissão"
            grid.Columns(8).HeaderText = ""
            grid.Columns(9).HeaderText = "Dt. Exclusão"
            grid.Columns(10).HeaderText = "Usr. Excl."
            grid.Columns(11).HeaderText = ""
            grid.Columns(12).HeaderText = "Imóvel"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Splits each saved item of the bill into installments and writes one seq row per item and
    ''' installment through objGeral.GravarFinanceiroSeq. It returns the last call's result, or
    ''' "Erro" on an exception.
    ''' </summary>
    Public Function GravaItensSeq(numero_guia As Integer, QtdParcela As Integer, vencimento As Date)
        Dim Ret As String = ""
        Dim ds As New DataSet
        Try
            Dim da As New SqlDataAdapter("Select * from tb_receitas_diversas_tributos where numero_guia = @numero_guia", conn)
            da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                ' With one installment the item's full value is written once, dated on the due
                ' date.
                If QtdParcela = 1 Then
                    Ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(vencimento), Month(vencimento), 1, 0, 0, row("tributo").ToString, row("valor").ToString, vencimento)
                Else
                    Dim vlrparcela As New ArrayList
                    Dim Parcela As Integer
                    Dim vlr As Decimal = 0
                    Dim dataHora As Date = vencimento
                    ' Per the indexes used below, the first entry of the list from ValorParcelas
                    ' is the first installment's value, and the second is used for every later
                    ' one.
                    vlrparcela = objGeral.ValorParcelas(row("valor").ToString, QtdParcela, 0)
                    For Parcela = 1 To QtdParcela
                        If Parcela = 1 Then
                            vlr = CDec(vlrparcela.Item(0))
                            Ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(dataHora), Month(dataHora), Parcela, 0, 0, row("tributo").ToString, vlr, dataHora)
                        Else
                            vlr = CDec(vlrparcela.Item(1))
                            Ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(dataHora), Month(dataHora), Parcela, 0, 0, row("tributo").ToString, vlr, dataHora)
                        End If
                        ' Each date is computed from the original due date and not from the
                        ' previous one. Installment n falls n-1 months later, and AddMonths clamps
                        ' to the month's last day, so a day-31 due date becomes the 30th in a
                        ' 30-day month and does not drift.
                        dataHora = vencimento.AddMonths(Parcela)
                    Next
                End If
            Next
            Return Ret
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Reads the bill's seq rows, sums their values across taxes for each year, month, installment
    ''' and due date, and writes one financial record per group with a new value from
    ''' objGeral.BuscaNossoNumero.
    ''' </summary>
    Public Function GravaFinan(contribuinte As Integer, numero_guia As Integer)
        Dim Ret As String = ""
        Dim ds As New DataSet
        Try
            ' Grouping merges the taxes of one installment. For example, two taxes with
            ' first-installment values 60 and 40 produce one record of 100 for installment 1.
            Dim da As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,vencimento,sum(valor) as valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema group by sistema,seqsistema,ano,mes,parcela,vencimento", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.VarChar, 14).Value = 6
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.VarChar, 14).Value = numero_guia
            da.Fill(ds)
            Dim nnum As Integer
            For Each row As DataRow In ds.Tables(0).Rows
                nnum = objGeral.BuscaNossoNumero()
                objGeral.GravarFinanceiro(contribuinte, 6, numero_guia, row("ano").ToString, row("mes").ToString, row("parcela").ToString, 0, 0, row("valor").ToString, row("vencimento").ToString, nnum)
            Next
            Return Ret
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Same installment split as GravaItensSeq, except that the repete flag controls the dates.
    ''' </summary>
    Public Function GravaFinanSeq(numero_guia As Integer, QtdParcela As Integer, vencimento As Date, repete As Boolean)
        Dim Ret As String = ""
        Dim ds As New DataSet
        Try
            Dim da As New SqlDataAdapter("Select * from tb_receitas_diversas_tributos where numero_guia = @numero_guia", conn)
            da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                If QtdParcela = 1 Then
                    Ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(vencimento), Month(vencimento), 1, 0, 0, row("tributo").ToString, row("valor").ToString, vencimento)
                Else
                    Dim vlrparcela As New ArrayList
                    Dim Parcela As Integer
                    Dim vlr As Decimal = 0
                    Dim dataHora As Date = vencimento
                    vlrparcela = objGeral.ValorParcelas(row("valor").ToString, QtdParcela, 0)
                    For Parcela = 1 To QtdParcela
                        If Parcela = 1 Then
                            vlr = CDec(vlrparcela.Item(0))
                            Ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(dataHora), Month(dataHora), Parcela, 0, 0, row("tributo").ToString, vlr, dataHora)
                        Else
                            vlr = CDec(vlrparcela.Item(1))
                            Ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(dataHora), Month(dataHora), Parcela, 0, 0, row("tributo").ToString, vlr, dataHora)
                        End If
                        ' When repete is True, dataHora is never advanced, so every installment
                        ' gets the original due date and the same year and month.
                        If repete = False Then
                            dataHora = vencimento.AddMonths(Parcela)
                        End If
                    Next
                End If
            Next
            Return Ret
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
End Class
