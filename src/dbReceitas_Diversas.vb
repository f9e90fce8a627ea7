Imports System.Data.SqlClient

Public Class dbReceitas_Diversas

    ''' <summary>
    ''' Shared helper for every ledger write in this class. GravaItensSeq and GravaFinanSeq call
    ''' ValorParcelas and GravarFinanceiroSeq through it, and GravaFinan calls BuscaNossoNumero and
    ''' GravarFinanceiro.
    ''' </summary>
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Binds CmbTributo to the taxes of the current WkExercicio filtered on sistema 6, showing
    ''' "code - description" and returning the tax code. That sistema filter recurs in every
    ''' tb_tributos and ledger query below. Any failure is swallowed, so the combo keeps its
    ''' previous contents.
    ''' </summary>
    Public Sub AlimentaTributo()
        Try
            Dim adp As New SqlDataAdapter("SELECT  tributo,(cast(tributo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12   FROM tb_tributos where exercicio = " & WkExercicio & " and  sistema = 6 order by descricao", conn)
            Dim ds As New DataSet
            adp.Fill(ds)
            FrmReceitas_Diversas.CmbTributo.DataSource = ds.Tables(0).DefaultView
            FrmReceitas_Diversas.CmbTributo.DisplayMember = "coluna12"
            FrmReceitas_Diversas.CmbTributo.ValueMember = "tributo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Counts this slip's sistema-6 ledger rows for the taxpayer that already have a payment date
    ''' or a debt-inscription date. A non-zero result means at least one instalment has left the
    ''' open state. With no declared return type, the caller receives the count as an Object holding
    ''' an Integer.
    ''' </summary>
    Public Function VerificaPagamento(ByVal contribuinte As Double, ByVal numero_guia As Double, ByVal ano As Integer, ByVal mes As Integer)
        Dim ret As Integer

        Dim sqlCommand = New SqlCommand("", conn)

        sqlCommand.CommandText = "Select count(*) from tb_cadastro_financeiro where contribuinte=@contribuinte and seqsistema = @numero_guia AND sistema = 6 and (not pagamento is null or not data_inscricao_divida is null)"

        sqlCommand.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        sqlCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte

        sqlCommand.Connection = conn

        ' The connection is shared. Methods here open it only when it is closed and close it when
        ' they finish, so each call leaves it closed for the next one.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        ret = sqlCommand.ExecuteScalar()
        conn.Close()

        Return ret

    End Function

    Public Sub AlimentaContribuinte()
        Try
            Dim adp As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            adp.Fill(ds)
            FrmReceitas_Diversas.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmReceitas_Diversas.CmbContribuinte.DisplayMember = "nome"
            FrmReceitas_Diversas.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Marks a slip as cancelled without removing it, stamping the current date and time and
    ''' WkCodUsuario. The row stays in tb_receitas_diversas, and AlimentaGrid hides it unless its
    ''' excluidas argument is True. DeletaRegistro is the variant that physically removes the rows.
    ''' </summary>
    Public Sub ExclusaoGuia(ByVal id As Double)

        Dim sqlCommand = New SqlCommand("", conn)
        sqlCommand.CommandText = "UPDATE tb_receitas_diversas SET data_exclusao = @data_exclusao,usuario_exclusao=@usuario_exclusao WHERE numero_guia = " & id
        sqlCommand.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        sqlCommand.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        sqlCommand.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Removes the slip's ledger data in two steps, limited to sistema 6 and cddivida 0. The
    ''' sequence rows go first because they are found by joining to tb_cadastro_financeiro on all
    ''' seven key columns. If the ledger rows were deleted first, that join would match nothing and
    ''' the sequence rows would stay behind.
    ''' </summary>
    Public Sub DeletaFinanSeq(ByVal contribuinte As Double, ByVal numero_guia As Double, ByVal ano As Integer, ByVal mes As Integer)

        Dim sqlCommand = New SqlCommand("", conn)
        sqlCommand.Dispose()

        sqlCommand.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan " &
                                 "ON(finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano " &
                                 "and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida" &
                                 " and finan.cdsubdivida = seq.cdsubdivida) " &
                                 " WHERE finan.contribuinte=@contribuinte and finan.seqsistema = @seqsistema and finan.sistema=6 and " &
                                 "finan.cddivida=0"
        sqlCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = numero_guia
        sqlCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte


        sqlCommand.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        sqlCommand.ExecuteNonQuery()
        conn.Close()

        sqlCommand.Dispose()

        ' The same command object still carries @seqsistema and @contribuinte from the first
        ' statement, so this statement needs new parameter names to avoid a duplicate-name error.
        sqlCommand.CommandText = "DELETE from tb_cadastro_financeiro  WHERE contribuinte=@contribuinte1 and seqsistema = @seqsistema1 AND sistema=6 and cddivida=0"
        sqlCommand.Parameters.Add("@seqsistema1", SqlDbType.BigInt).Value = numero_guia
        sqlCommand.Parameters.Add("@contribuinte1", SqlDbType.BigInt).Value = contribuinte

        sqlCommand.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        sqlCommand.ExecuteNonQuery()
        conn.Close()
    End Sub


    ''' <summary>
    ''' Runs the same taxpayer query as AlimentaContribuinte but binds it to the consultation combo.
    ''' Each combo gets its own DataSet, so moving the selection in one does not move the other.
    ''' </summary>
    Public Sub AlimentaContribuinteCons()
        Try
            Dim adp As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            adp.Fill(ds)
            FrmReceitas_Diversas.CmbContribuinteCons.DataSource = ds.Tables(0).DefaultView
            FrmReceitas_Diversas.CmbContribuinteCons.DisplayMember = "nome"
            FrmReceitas_Diversas.CmbContribuinteCons.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Clears the address fields, then copies the taxpayer's address from the first matching row,
    ''' skipping any column that is NULL. An unknown code makes Rows(0) throw. The Catch then
    ''' returns "Erro" with the fields left empty; success returns "".
    ''' </summary>
    Public Function BuscaContribuinte(ByVal Contribuinte As Integer)
        Dim ds As New DataSet
        Try

            LimparDadosContribuinte()

            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim dr As DataRow

            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("logradouro")) Then
                FrmReceitas_Diversas.TxtEndereco.Text = dr("logradouro").ToString
            End If
            If Not IsDBNull(dr("bairro")) Then
                FrmReceitas_Diversas.TxtBairro.Text = dr("bairro").ToString
            End If
            If Not IsDBNull(dr("uf")) Then
                FrmReceitas_Diversas.CmbUf.SelectedValue = dr("uf").ToString
            End If
            If Not IsDBNull(dr("cidade")) Then
                ' The city is selected only if CmbCidade is bound to that state's cities at this
                ' moment. AlimentaCidade is what fills that list.
                FrmReceitas_Diversas.CmbCidade.SelectedValue = dr("cidade").ToString
            End If
            If Not IsDBNull(dr("cep")) Then
                FrmReceitas_Diversas.TxtCep.Text = dr("cep").ToString
            End If

            BuscaContribuinte = ""
        Catch ex As Exception
            BuscaContribuinte = "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Resets the per-item inputs to their defaults, using a comma as the decimal separator.
    ''' TxtValor1 is not touched here.
    ''' </summary>
    Public Sub LimparDadosTributo()
        FrmReceitas_Diversas.TxtValor.Text = "0,00"
        FrmReceitas_Diversas.TxtQuantidade.Text = "1"
        FrmReceitas_Diversas.TxtValorBase.Text = "0,00"
        FrmReceitas_Diversas.TxtAliquota.Text = "0,00"
    End Sub
    ''' <summary>
    ''' Clears both the typed tax code and the combo selection, so the next item starts with no tax
    ''' chosen.
    ''' </summary>
    Public Sub LimparTributo()
        FrmReceitas_Diversas.TxtTributo.Text = ""
        FrmReceitas_Diversas.CmbTributo.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Loads a tax of the current exercise and copies its unit value into TxtValor and TxtValor1,
    ''' returning "" on success. When the code is missing, Rows(0) throws and the method returns
    ''' "Erro". TxtValor is then back at "0,00", while TxtValor1 keeps whatever value it held
    ''' before.
    ''' </summary>
    Public Function BuscaTributo(ByVal Tributo As Integer)

        Dim ds As New DataSet
        Try

            LimparDadosTributo()
            Dim da As New SqlDataAdapter("Select * from tb_tributos where exercicio = @exercicio and sistema = 6 and tributo = @tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            da.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)

            If Not IsDBNull(dr("valor")) Then
                FrmReceitas_Diversas.TxtValor.Text = dr("valor").ToString
            End If

            ' With a NULL value, TxtValor keeps the "0,00" set by LimparDadosTributo and TxtValor1
            ' is set to the same text explicitly.
            If Not IsDBNull(dr("valor")) Then
                FrmReceitas_Diversas.TxtValor1.Text = dr("valor").ToString
            Else
                FrmReceitas_Diversas.TxtValor1.Text = "0,00"
            End If

            BuscaTributo = ""
        Catch ex As Exception
            BuscaTributo = "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Setting SelectedValue to -1, a value no bound row carries, leaves the state and city combos
    ''' with no selection.
    ''' </summary>
    Public Sub LimparDadosContribuinte()
        FrmReceitas_Diversas.TxtEndereco.Text = ""
        FrmReceitas_Diversas.TxtBairro.Text = ""
        FrmReceitas_Diversas.CmbUf.SelectedValue = -1
        FrmReceitas_Diversas.CmbCidade.SelectedValue = -1
        FrmReceitas_Diversas.TxtCep.Text = ""
    End Sub

    ''' <summary>
    ''' Binds CmbCidade to the cities of one state, sorted by name, with CidadeId as the value. A
    ''' failed query is swallowed and leaves the previous city list in place.
    ''' </summary>
    Public Sub AlimentaCidade(ByVal iUFID As Integer)
        Try
            Dim adp As New SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            adp.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim ds As New DataSet
            adp.Fill(ds)
            FrmReceitas_Diversas.CmbCidade.DataSource = ds.Tables(0).DefaultView
            FrmReceitas_Diversas.CmbCidade.DisplayMember = "CidNome"
            FrmReceitas_Diversas.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Binds the state list sorted by abbreviation, then loads the cities of whichever state the
    ''' combo selects right after binding. That way CmbCidade never starts out empty.
    ''' </summary>
    Public Sub AlimentaUF()
        Try
            Dim adp As New SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim ds As New DataSet
            adp.Fill(ds)
            FrmReceitas_Diversas.CmbUf.DataSource = ds.Tables(0).DefaultView
            FrmReceitas_Diversas.CmbUf.DisplayMember = "EstadoSigla"
            FrmReceitas_Diversas.CmbUf.ValueMember = "EstadoID"

            AlimentaCidade(FrmReceitas_Diversas.CmbUf.SelectedValue)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Puts the whole form back to a new-slip state: both dates set to now, one instalment, zeroed
    ''' amounts, no taxpayer, tax or property, and an empty item grid. TxtQuantidade is emptied
    ''' here, whereas LimparDadosTributo sets it to "1".
    ''' </summary>
    Public Sub Limpar()
        FrmReceitas_Diversas.TxtGuia.Text = ""
        FrmReceitas_Diversas.TxtDataEmissao.Text = Now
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
        FrmReceitas_Diversas.TxtVencimento.Text = Now
        FrmReceitas_Diversas.TxtQtdParcela.Text = "1"
        FrmReceitas_Diversas.TxtValorBase.Text = "0,00"
        FrmReceitas_Diversas.TxtAliquota.Text = "0,00"
        FrmReceitas_Diversas.TxtImovel.Text = ""
        FrmReceitas_Diversas.GridItens.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Adds the "valor" cell of every grid row with late binding and shows the total. For example,
    ''' items of 10,50 and 25 give 35,50. Cells filled by CarregaItens hold strings, and VB converts
    ''' them to numbers during the addition.
    ''' </summary>
    Public Sub SomarValorGrid()

        Dim Valor As Decimal
        For Each dr As DataGridViewRow In FrmReceitas_Diversas.GridItens.Rows
            Valor = Valor + dr.Cells("valor").Value
        Next
        FrmReceitas_Diversas.TxtValorTotal.Text = Valor
    End Sub
    ''' <summary>
    ''' Returns "Erro" when the tax is already in the grid, so each tax appears at most once per
    ''' slip. The comparison is late-bound because the cell may hold a string (after CarregaItens)
    ''' or an Integer (after AdicionaItem).
    ''' </summary>
    Public Function VerificaTributo(ByVal Tributo As Integer)
        Dim retorno As String = ""

        For Each dr As DataGridViewRow In FrmReceitas_Diversas.GridItens.Rows
            If dr.Cells("tributo").Value = Tributo Then
                retorno = "Erro"
            End If
        Next
        If retorno = "Erro" Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Looks up id_tipo_arrecadacao for each grid item's tax in the current exercise. The first
    ''' item with a result sets the reference value. Each later item whose own value differs shows a
    ''' warning message box. The method returns the reference value, or "" when the grid is empty or
    ''' no item's lookup found a row.
    ''' </summary>
    Public Function VerificaTipoArrecadacao()

        Dim retorno As String = ""
        Dim retorno2 As String = ""
        Dim tributo As Integer = 0
        Dim Sql As String = ""


        For Each dr As DataGridViewRow In FrmReceitas_Diversas.GridItens.Rows
            ' retorno is still empty for the first row and for every row before the first
            ' successful lookup. Those rows only establish the reference and never trigger the
            ' warning.
            If retorno <> "" Then
                tributo = dr.Cells("tributo").Value
                Sql = "SELECT id_tipo_arrecadacao FROM tb_tributos where exercicio=" & WkExercicio & " and sistema=6 and tributo = " & tributo

                Dim cmd = New SqlCommand(Sql, conn)
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim SqlCom As New SqlCommand(Sql, conn)
                Dim objResult = SqlCom.ExecuteScalar()
                If Not objResult Is Nothing Then
                    retorno2 = objResult.ToString
                    If retorno2 <> retorno Then
                        MsgBox("Foram encotrado mais de um convênio de recebimento para os tributos abaixo!")
                    End If
                Else
                    retorno2 = ""
                End If

                If dr.Cells("tributo").Value <> retorno Then
                    VerificaTipoArrecadacao = "Erro"
                End If
            Else
                tributo = dr.Cells("tributo").Value
                Sql = "SELECT id_tipo_arrecadacao FROM tb_tributos where exercicio=" & WkExercicio & " and sistema=6 and tributo = " & tributo
                Dim cmd = New SqlCommand(Sql, conn)
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim SqlCom As New SqlCommand(Sql, conn)
                Dim objResult = SqlCom.ExecuteScalar()
                If Not objResult Is Nothing Then
                    retorno = objResult.ToString
                Else
                    retorno = ""
                End If
            End If
        Next

        conn.Close()

        Return retorno

    End Function

    ''' <summary>
    ''' Inserts the slip header, then its item rows. Returns the new slip number, or "Erro" if
    ''' anything throws, so callers receive an Object that may be either. The number becomes
    ''' numero_guia for GravaItens, and later for GravaItensSeq or GravaFinanSeq and GravaFinan.
    ''' </summary>
    Public Function Gravar(ByVal data_emissao As Date, ByVal contribuinte As Integer, ByVal valor_total As Decimal, ByVal descricao As String, ByVal data_vencimento As Date, quantidade_parcela As Integer, imovel As Double)
        Dim sqlCommand = New SqlCommand("", conn)
        Dim id_Receita_Diversa As Integer = 0

        Try
            sqlCommand.CommandText = "INSERT INTO tb_receitas_diversas(data_emissao,contribuinte,valor_total,descricao,data_vencimento,quantidade_parcela,data,usuario,imovel) values (@data_emissao,@contribuinte,@valor_total,@descricao,@data_vencimento,@quantidade_parcela,@data,@usuario,@imovel)"

            sqlCommand.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
            sqlCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            sqlCommand.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
            sqlCommand.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            sqlCommand.Parameters.Add("@data_vencimento", SqlDbType.Date).Value = data_vencimento
            sqlCommand.Parameters.Add("@quantidade_parcela", SqlDbType.Int).Value = quantidade_parcela
            sqlCommand.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            sqlCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            sqlCommand.Parameters.Add("@imovel", SqlDbType.BigInt).Value = imovel

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' ExecuteNonQuery returns the count of affected rows, normally 1. That count is
            ' replaced by the generated key only when the insert wrote a row; otherwise the slip
            ' number returned stays 0.
            id_Receita_Diversa = sqlCommand.ExecuteNonQuery

            If id_Receita_Diversa > 0 Then
                ' @@IDENTITY is per session, so it is read before conn.Close while the connection
                ' that ran the insert is still open. fIdentity's Fill finds the connection open
                ' and leaves it so.
                id_Receita_Diversa = fIdentity()
            End If

            conn.Close()
            ' The items are written only after the header number is known. An exception inside
            ' GravaItens deletes the header and the items already inserted, then reaches the Catch
            ' below.
            Try
                GravaItens(id_Receita_Diversa)
            Catch
                DeletaRegistro(id_Receita_Diversa)
                Throw
            End Try

            Return id_Receita_Diversa

        Catch ex As Exception
            Gravar = "Erro"
        End Try

    End Function


    ''' <summary>
    ''' Reads the last identity value generated on the current connection's session and returns -99
    ''' if the query or the parse fails. It must run before that connection is closed after the
    ''' insert.
    ''' </summary>
    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim sql As String

            sql = "Select @@IDENTITY"

            Dim da As New SqlDataAdapter(sql, conn)

            da.Fill(ds)

            fIdentity = Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            fIdentity = -99
        End Try
    End Function

    ''' <summary>
    ''' Writes one tb_receitas_diversas_tributos row per grid row, each with its own command and its
    ''' own open/close. The INSERT has no column list, so the table's column order must be
    ''' numero_guia, tributo, quantidade, valor, valor_base, aliquota.
    ''' </summary>
    Public Sub GravaItens(ByVal NumeroGuia As Integer)

        For Each dr As DataGridViewRow In FrmReceitas_Diversas.GridItens.Rows
            Dim sqlCommand = New SqlCommand("", conn)

            sqlCommand.CommandText = "INSERT INTO tb_receitas_diversas_tributos values(@numero_guia,@tributo,@quantidade,@valor,@valor_base,@aliquota)"
            sqlCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = NumeroGuia
            ' Cells are read by column name, so the grid must keep the columns tributo,
            ' quantidade, valor, base and aliquota. Each value is converted to the declared
            ' parameter type when the command runs.
            sqlCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = dr.Cells("tributo").Value
            sqlCommand.Parameters.Add("@quantidade", SqlDbType.Int).Value = dr.Cells("quantidade").Value
            sqlCommand.Parameters.Add("@valor", SqlDbType.Decimal).Value = dr.Cells("valor").Value
            sqlCommand.Parameters.Add("@valor_base", SqlDbType.Decimal).Value = dr.Cells("base").Value
            sqlCommand.Parameters.Add("@aliquota", SqlDbType.Decimal).Value = dr.Cells("aliquota").Value

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            sqlCommand.ExecuteNonQuery()

            sqlCommand = Nothing
            conn.Close()
        Next

    End Sub
    ''' <summary>
    ''' Physically removes the slip header and then its items over one open connection. Unlike
    ''' ExclusaoGuia, nothing remains afterwards. Ledger rows are untouched; DeletaFinanSeq removes
    ''' those.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal numero_guia As Integer)
        Dim sqlCommand = New SqlCommand("", conn)
        sqlCommand.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        sqlCommand.CommandText = "delete from tb_receitas_diversas WHERE numero_guia = " & numero_guia
        sqlCommand.ExecuteNonQuery()
        sqlCommand.CommandText = "delete from tb_receitas_diversas_tributos WHERE numero_guia = " & numero_guia
        sqlCommand.ExecuteNonQuery()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Clears the form and fills it from the slip header, then rebuilds the item grid. There is no
    ''' Try, so an unknown slip number makes Rows(0) throw to the caller after the form has already
    ''' been cleared.
    ''' </summary>
    Public Sub Carregar(ByVal numero_guia As Integer)
        Limpar()
        Dim ds As New DataSet

        Dim da As New SqlDataAdapter("Select * from tb_receitas_diversas where numero_guia = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia
        da.Fill(ds)
        Dim dr As DataRow

        dr = ds.Tables(0).Rows(0)
        FrmReceitas_Diversas.TxtGuia.Text = dr("numero_guia").ToString
        FrmReceitas_Diversas.TxtDataEmissao.Text = dr("data_emissao").ToString
        FrmReceitas_Diversas.TxtContribuinte.Text = dr("contribuinte").ToString
        ' The taxpayer code is assigned as text. The combo finds the row only when the text
        ' converts to the bound "codigo" value.
        FrmReceitas_Diversas.CmbContribuinte.SelectedValue = dr("contribuinte").ToString
        FrmReceitas_Diversas.TxtValorTotal.Text = dr("valor_total").ToString
        FrmReceitas_Diversas.TxtDescricao.Text = dr("descricao").ToString
        ' TxtVencimento must be filled before CarregaItens runs, because CarregaItens reads that
        ' field's year for every item.
        FrmReceitas_Diversas.TxtVencimento.Text = dr("data_vencimento").ToString
        FrmReceitas_Diversas.TxtQtdParcela.Text = dr("quantidade_parcela").ToString

        If Not IsDBNull(dr("imovel")) Then
            FrmReceitas_Diversas.TxtImovel.Text = dr("imovel").ToString
        Else
            FrmReceitas_Diversas.TxtImovel.Text = ""
        End If

        CarregaItens(numero_guia)


    End Sub

    ''' <summary>
    ''' Rebuilds the item grid from tb_receitas_diversas_tributos, with every cell value as a
    ''' string. Cells are added by position in the order tributo, description, quantity, base, rate,
    ''' value. That order must match the grid's columns and the order AdicionaItem uses.
    ''' </summary>
    Public Sub CarregaItens(ByVal numero_guia As Integer)
        Dim ds As New DataSet

        Dim da As New SqlDataAdapter("Select * from tb_receitas_diversas_tributos where numero_guia = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
        da.Fill(ds)

        Dim cellTrib As DataGridViewCell
        Dim cellDescricao As DataGridViewCell
        Dim cellQuantidade As DataGridViewCell
        Dim cellBase As DataGridViewCell
        Dim cellAliquota As DataGridViewCell
        Dim cellValor As DataGridViewCell

        FrmReceitas_Diversas.GridItens.Rows.Clear()
        For Each dr As DataRow In ds.Tables(0).Rows
            Dim linha As New DataGridViewRow

            cellTrib = New DataGridViewTextBoxCell()
            cellTrib.Value = dr("tributo").ToString
            linha.Cells.Add(cellTrib)

            cellDescricao = New DataGridViewTextBoxCell()
            ' Each row runs its own description query through BuscaNomeTributo, so loading n items
            ' makes n extra round trips. A tax that is not found shows an empty description.
            cellDescricao.Value = BuscaNomeTributo(CInt(dr("tributo")), Year(CDate(FrmReceitas_Diversas.TxtVencimento.Text)))
            linha.Cells.Add(cellDescricao)

            cellQuantidade = New DataGridViewTextBoxCell()
            cellQuantidade.Value = dr("quantidade").ToString
            linha.Cells.Add(cellQuantidade)

            cellBase = New DataGridViewTextBoxCell()
            cellBase.Value = dr("valor_base").ToString
            linha.Cells.Add(cellBase)

            cellAliquota = New DataGridViewTextBoxCell()
            cellAliquota.Value = dr("aliquota").ToString
            linha.Cells.Add(cellAliquota)

            cellValor = New DataGridViewTextBoxCell()
            cellValor.Value = dr("valor").ToString
            linha.Cells.Add(cellValor)

            FrmReceitas_Diversas.GridItens.Rows.Add(linha)
            linha = Nothing
        Next

    End Sub
    ''' <summary>
    ''' Appends one typed row to the item grid. The arguments arrive as valor, base, aliquota, but
    ''' the cells are placed as base, aliquota, valor to match the grid's column order.
    ''' </summary>
    Public Sub AdicionaItem(ByVal tributo As Integer, ByVal descricao As String, ByVal quantidade As Integer, ByVal valor As Decimal, ByVal base As Decimal, ByVal aliquota As Decimal)

        Dim cellTrib As DataGridViewCell
        Dim cellDescricao As DataGridViewCell
        Dim cellQuantidade As DataGridViewCell
        Dim cellValor As DataGridViewCell
        Dim cellBase As DataGridViewCell
        Dim cellAliquota As DataGridViewCell

        Dim linha As New DataGridViewRow

        cellTrib = New DataGridViewTextBoxCell()
        cellTrib.Value = tributo
        linha.Cells.Add(cellTrib)

        cellDescricao = New DataGridViewTextBoxCell()
        cellDescricao.Value = descricao
        linha.Cells.Add(cellDescricao)

        cellQuantidade = New DataGridViewTextBoxCell()
        cellQuantidade.Value = quantidade
        linha.Cells.Add(cellQuantidade)

        cellBase = New DataGridViewTextBoxCell()
        cellBase.Value = base
        linha.Cells.Add(cellBase)

        cellAliquota = New DataGridViewTextBoxCell()
        cellAliquota.Value = aliquota
        linha.Cells.Add(cellAliquota)

        cellValor = New DataGridViewTextBoxCell()
        cellValor.Value = valor
        linha.Cells.Add(cellValor)

        FrmReceitas_Diversas.GridItens.Rows.Add(linha)
        linha = Nothing
    End Sub
    ''' <summary>
    ''' Returns the description of a sistema-6 tax in the given exercicio. An empty string is
    ''' returned when the tax is missing, the description is NULL or the query fails.
    ''' </summary>
    Public Function BuscaNomeTributo(ByVal Tributo As Integer, ByVal exercicio As Integer)

        Dim ds As New DataSet
        Try
            Dim Trib_Descricao As String = ""
            Dim da As New SqlDataAdapter("Select descricao from tb_tributos where exercicio = @exercicio and sistema = 6 and tributo = @tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            da.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("descricao")) Then
                Trib_Descricao = dr("descricao").ToString
            End If

            Return Trib_Descricao

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Lists slips in the consultation grid, optionally filtered by taxpayer and slip number, and
    ''' hides cancelled slips unless excluidas is True. Each slip is joined to the ledger row whose
    ''' due date equals the slip's due date. For a slip split into instalments that is the first
    ''' instalment, so the "Pagto." column shows only that instalment's payment.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal contribuinte As String, ByVal guia As String, ByVal excluidas As Boolean)

        Try
            Dim ds As New DataSet
            Dim sql As String

            If contribuinte = "" Then
                sql = "SELECT tb1.numero_guia,tb1.data_emissao,tb1.data_vencimento,tb5.pagamento" & _
                    ",tb1.contribuinte,tb2.nome,tb1.valor_total,tb1.usuario,tb_usuario.usuario as usr,tb1.data_exclusao,tb1.usuario_exclusao" & _
                    ",tb4.usuario as usr_exclu, tb1.imovel" & _
                    " FROM tb_receitas_diversas as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte = tb2.codigo" & _
                    " left join tb_usuario on tb1.usuario=tb_usuario.id LEFT JOIN tb_usuario as tb4 on tb1.usuario_exclusao = tb4.id" & _
                    " LEFT JOIN tb_cadastro_financeiro as tb5 on tb1.numero_guia = tb5.seqsistema and tb1.data_vencimento=tb5.vencimento and tb5.sistema=6 " & _
                    " where 1=1"
            Else
                sql = "SELECT tb1.numero_guia,tb1.data_emissao,tb1.data_vencimento,tb5.pagamento" & _
                    ",tb1.contribuinte,tb2.nome,tb1.valor_total,tb1.usuario,tb_usuario.usuario as usr,tb1.data_exclusao,tb1.usuario_exclusao" & _
                    ",tb4.usuario as usr_exclu, tb1.imovel" & _
                    " FROM tb_receitas_diversas as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte = tb2.codigo" & _
                    " left join tb_usuario on tb1.usuario=tb_usuario.id LEFT JOIN tb_usuario as tb4 on tb1.usuario_exclusao = tb4.id" & _
                    " LEFT JOIN tb_cadastro_financeiro as tb5 on tb1.numero_guia = tb5.seqsistema and tb1.data_vencimento=tb5.vencimento and tb5.sistema=6 " & _
                    " where tb1.contribuinte = @contribuinte"
            End If

            ' The filters are added as named parameters rather than concatenated values, and each
            ' one is attached only when its text is not empty.
            If guia <> "" Then
                sql = sql & " and tb1.numero_guia = @guia"
            End If

            If Not excluidas Then
                sql = sql & " and data_exclusao is null"
            End If

            sql = sql & " order by tb1.data_emissao"

            Dim sqlCom As New SqlCommand(sql, conn)
            If contribuinte <> "" Then
                sqlCom.Parameters.AddWithValue("@contribuinte", contribuinte)
            End If
            If guia <> "" Then
                sqlCom.Parameters.AddWithValue("@guia", guia)
            End If

            ' If Fill fails, the message box appears and ds has no table. ds.Tables(0) below then
            ' throws, and the outer empty Catch leaves the grid as it was.
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim da As New SqlDataAdapter(sqlCom)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch eBD As OleDb.OleDbException
                Throw New Exception("Erro BD : " & eBD.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                sqlCom.Dispose()
            End Try

            ' The widths and headers are set by column position, so they depend on the SELECT's
            ' column order. Adding or moving a column in the query shifts every setting after it.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 60 'numero_guia
            grid.Columns(1).Width = 70 'data_emissao
            grid.Columns(2).Width = 70 'data_vencimento
            grid.Columns(3).Width = 70 'pagamento
            grid.Columns(4).Width = 70 'contribuinte
            grid.Columns(5).Width = 250 'nome
            grid.Columns(6).Width = 70 'valor_total
            grid.Columns(7).Width = 50 'id_usuario
            grid.Columns(8).Width = 50 'usuario
            grid.Columns(9).Width = 70 'data_exclusao
            grid.Columns(10).Width = 50 'usuario_exclusao
            grid.Columns(11).Width = 70 'usuario_exclusao_nome
            grid.Columns(12).Width = 100 'imovel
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
    ''' Writes the per-tax instalment rows for a slip through GravarFinanceiroSeq. A single
    ''' instalment carries the item's full value on the given due date. For several instalments,
    ''' ValorParcelas splits the value: the first instalment takes item 0 of the returned list and
    ''' every later one takes item 1. Only the result of the last call is returned.
    ''' </summary>
    Public Function GravaItensSeq(ByVal numero_guia As Integer, ByVal QtdParcela As Integer, ByVal vencimento As Date)
        Dim ret As String = ""

        Try
            Dim ds_tributo As New DataSet
            Dim da_tributo As New SqlDataAdapter("Select * from tb_receitas_diversas_tributos where numero_guia = @numero_guia", conn)
            da_tributo.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
            da_tributo.Fill(ds_tributo)


            For Each dr_tributo As DataRow In ds_tributo.Tables(0).Rows
                If QtdParcela = 1 Then

                    ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(vencimento), Month(vencimento), 1, 0, 0, dr_tributo("tributo").ToString, dr_tributo("valor").ToString, vencimento)

                Else
                    Dim vl_parcela As New ArrayList

                    Dim vl As Decimal
                    vl = 0
                    Dim dt_vencimento As Date = vencimento

                    vl_parcela = objGeral.ValorParcelas(CDec(dr_tributo("valor").ToString), QtdParcela, 0.0)
                    Dim qtd_parc As Integer
                    For qtd_parc = 1 To QtdParcela
                        If qtd_parc = 1 Then
                            vl = vl_parcela.Item(0)
                            ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(dt_vencimento), Month(dt_vencimento), qtd_parc, 0, 0, dr_tributo("tributo").ToString, vl, dt_vencimento)
                        Else
                            vl = vl_parcela.Item(1)
                            ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(dt_vencimento), Month(dt_vencimento), qtd_parc, 0, 0, dr_tributo("tributo").ToString, vl, dt_vencimento)
                        End If

                        ' Each later due date is computed from the original date, so instalment n
                        ' falls n-1 months after it. A due date on the 31st moves to the last day
                        ' of a shorter month and returns to the 31st afterwards, instead of
                        ' drifting.
                        dt_vencimento = vencimento.AddMonths(qtd_parc)
                    Next
                End If

            Next
            Return ret
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Builds the taxpayer's ledger from the sequence rows already written for the slip. The GROUP
    ''' BY sums all tax items sharing an instalment key, so two items of 100 and 50 due together
    ''' become one ledger row of 150. It must run after GravaItensSeq or GravaFinanSeq.
    ''' </summary>
    Public Function GravaFinan(ByVal contribuinte As Integer, ByVal numero_guia As Integer)
        Dim ret As String = ""
        Dim finan As Integer

        Try
            Dim ds_seq As New DataSet
            Dim da_seq As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,vencimento,sum(valor) as valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema group by sistema,seqsistema,ano,mes,parcela,vencimento", conn)
            da_seq.SelectCommand.Parameters.Add("@sistema", SqlDbType.VarChar, 14).Value = 6
            da_seq.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.VarChar, 14).Value = numero_guia
            da_seq.Fill(ds_seq)


            For Each dr_seq As DataRow In ds_seq.Tables(0).Rows

                ' Every instalment row gets a fresh number from BuscaNossoNumero, so each
                ' instalment carries its own number.
                finan = objGeral.BuscaNossoNumero()

                objGeral.GravarFinanceiro(contribuinte, 6, numero_guia, dr_seq("ano").ToString, dr_seq("mes").ToString, dr_seq("parcela").ToString, 0, 0, dr_seq("valor").ToString, dr_seq("vencimento").ToString, finan)

            Next
            Return ret
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Does the same as GravaItensSeq, except that repete = True keeps every instalment on the
    ''' original due date and its year and month. Only the instalment number and value change. With
    ''' repete = False, the dates advance one month per instalment from the original date.
    ''' </summary>
    Public Function GravaFinanSeq(ByVal numero_guia As Integer, ByVal QtdParcela As Integer, ByVal vencimento As Date, ByVal repete As Boolean)
        Dim ret As String = ""

        Try
            Dim ds_tributo As New DataSet
            Dim da_tributo As New SqlDataAdapter("Select * from tb_receitas_diversas_tributos where numero_guia = @numero_guia", conn)
            da_tributo.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
            da_tributo.Fill(ds_tributo)


            For Each dr_tributo As DataRow In ds_tributo.Tables(0).Rows
                If QtdParcela = 1 Then

                    ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(vencimento), Month(vencimento), 1, 0, 0, dr_tributo("tributo").ToString, dr_tributo("valor").ToString, vencimento)

                Else
                    Dim vl_parcela As New ArrayList

                    Dim vl As Decimal
                    vl = 0
                    Dim dt_vencimento As Date = vencimento

                    vl_parcela = objGeral.ValorParcelas(CDec(dr_tributo("valor").ToString), QtdParcela, 0.0)
                    Dim qtd_parc As Integer
                    For qtd_parc = 1 To QtdParcela
                        If qtd_parc = 1 Then
                            vl = vl_parcela.Item(0)
                            ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(dt_vencimento), Month(dt_vencimento), qtd_parc, 0, 0, dr_tributo("tributo").ToString, vl, dt_vencimento)
                        Else
                            vl = vl_parcela.Item(1)
                            ret = objGeral.GravarFinanceiroSeq(6, numero_guia, Year(dt_vencimento), Month(dt_vencimento), qtd_parc, 0, 0, dr_tributo("tributo").ToString, vl, dt_vencimento)
                        End If

                        If repete = False Then
                            dt_vencimento = vencimento.AddMonths(qtd_parc)
                        End If

                    Next
                End If

            Next
            Return ret
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

End Class
