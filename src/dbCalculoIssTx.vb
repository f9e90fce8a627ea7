Imports System.Data.SqlClient
''' <summary>
''' Data-access and calculation routines for the service-tax and licence-fee module. Every method
''' except Gravar uses the shared connection CadSis.conn. Several methods read or write controls on
''' FrmCalculoIssTx directly, so they expect that form to be loaded.
''' </summary>
Public Class dbCalculoIssTx
    ''' <summary>
    ''' Helper that supplies GravarFinanceiroSeq, ValorParcelas, BuscaNossoNumero and
    ''' GravarFinanceiro to the installment-writing methods. This one instance is reused for every
    ''' call made through this object.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Counts base-level rows (cddivida and cdsubdivida both 0) in tb_cadastro_financeiro for one
    ''' registration and year that already have a payment date. A result above zero means at least
    ''' one installment of that year has been paid.
    ''' </summary>
    Public Function VerificaPagamento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer)
        Dim cmd As New SqlCommand("", CadSis.conn)
        Dim resultado As Integer
        cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema AND ano=@ano and cddivida=0 and cdsubdivida=0 and not pagamento is null"

        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Connection = CadSis.conn
        ' The shared connection is opened only when it is closed. It is closed again after the
        ' query even if it was already open on entry, so a caller that relies on it staying open
        ' across this call finds it closed afterwards.
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        ' count(*) always returns exactly one row, so ExecuteScalar yields a number here,
        ' including 0 when nothing matches.
        resultado = cmd.ExecuteScalar
        CadSis.conn.Close()
        Return resultado
    End Function
    ''' <summary>
    ''' Same count as VerificaPagamento but without the payment filter, so any base-level row for
    ''' the registration and year counts. GerarFinanceiro and GerarFinanceiroOpcional generate
    ''' installments only when this returns 0, which stops a rerun from writing a second set.
    ''' </summary>
    Public Function VerificaFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer)
        Dim cmd As New SqlCommand("", CadSis.conn)
        Dim resultado As Integer
        cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema AND ano=@ano and cddivida=0 and cdsubdivida=0"
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        resultado = cmd.ExecuteScalar
        CadSis.conn.Close()
        Return resultado
    End Function
    Public Sub DeletaBaseIssTx(ByVal Exercicio As Integer, ByVal Cadastro As String, ByVal Sistema As Integer)
        Dim cmd As New SqlCommand("", CadSis.conn)
        If Cadastro = "" Then
            cmd.CommandText = "update tb_calculo_isstx set data_exclusao = GETDATE(),usuario_exclusao=" & CadSis.WkCodUsuario & " where exercicio = " & Exercicio & " and sistema = " & Sistema & " and data_exclusao is null"
        Else
            cmd.CommandText = "update tb_calculo_isstx set data_exclusao = GETDATE(),usuario_exclusao=" & CadSis.WkCodUsuario & " where exercicio = " & Exercicio & " and sistema = " & Sistema & " and cadastro = @cadastro and data_exclusao is null"
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
        End If

        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        cmd.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Removes the unpaid installments of one registration, year and debt pair from both tables:
    ''' the per-tax detail rows in tb_cadastro_financeiro_seq and the summary rows in
    ''' tb_cadastro_financeiro. Only rows with no payment date and a due date after
    ''' CadSis.WkEncerrado are touched, so paid installments and those inside the closed period
    ''' stay.
    ''' </summary>
    Public Sub DeletaFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, _
                            ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, _
                            ByVal cdsubdivida As Integer)
        Dim cmd As New SqlCommand("", CadSis.conn)
        Dim cmd2 As New SqlCommand("", CadSis.conn)
        ' The detail rows are found by joining them to the summary rows on their keys and filters.
        ' They must therefore be deleted while the summary rows still exist; running the second
        ' statement first would leave nothing to join, and the detail rows would remain.
        cmd.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON (finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida) " & _
                            " WHERE finan.sistema = @sistema AND finan.seqsistema=@seqsistema and finan.ano=@ano and finan.cddivida=@cddivida" & _
                            " and finan.cdsubdivida=@cdsubdivida and finan.pagamento is null and finan.vencimento > @encerrado"

        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        ' When no closing date is set, a fixed early date takes its place, so the due-date filter
        ' lets through every unpaid installment with an ordinary due date.
        If Not IsNothing(CadSis.WkEncerrado) Then
            cmd.Parameters.Add("@encerrado", SqlDbType.Date).Value = CadSis.WkEncerrado
        Else
            cmd.Parameters.Add("@encerrado", SqlDbType.Date).Value = CDate("01/01/1980")
        End If
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        cmd.ExecuteNonQuery()
        CadSis.conn.Close()
        cmd.Dispose()
        ' The summary delete repeats exactly the same filters as the detail delete, so both tables
        ' lose the same installments.
        cmd2.CommandText = "DELETE from tb_cadastro_financeiro where " & _
                            " tb_cadastro_financeiro.sistema = @sistema AND tb_cadastro_financeiro.seqsistema=@seqsistema and tb_cadastro_financeiro.ano=@ano and tb_cadastro_financeiro.cddivida=@cddivida" & _
                            " and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida and tb_cadastro_financeiro.pagamento is null and tb_cadastro_financeiro.vencimento > @encerrado"
        cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        If Not IsNothing(CadSis.WkEncerrado) Then
            cmd2.Parameters.Add("@encerrado", SqlDbType.Date).Value = CadSis.WkEncerrado
        Else
            cmd2.Parameters.Add("@encerrado", SqlDbType.Date).Value = CDate("01/01/1980")
        End If
        cmd2.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        cmd2.ExecuteNonQuery()
        CadSis.conn.Close()

    End Sub
    ''' <summary>
    ''' Walks every grid row on FrmCalculoIssTx and calls DeletaFinanceiro with debt and subdebt 0.
    ''' It passes column 0 as the year, column 1 as the registration and column 2 as the system,
    ''' matching the layout set by AlimentaGrid. The grid holds one row per item, so the same
    ''' registration is repeated; the repeats delete nothing further. Any exception stops the loop
    ''' and comes back only as "Erro"; an empty string means every row was processed.
    ''' </summary>
    Public Function DeletaFinan()
        Try
            Dim retorno As String = ""
            Dim cadastro As Double = 0
            Dim sistema As Integer = 0
            Dim num_mes As Integer = 0
            Dim mes As Integer = 0
            Dim parcela As Integer = 0
            Dim cod_divida As Integer = 0
            Dim subdivida As Integer = 0
            Dim base As Decimal = 0
            Dim valor As Decimal = 0
            Dim Reconta As Double = 0

            For Each LINHA As DataGridViewRow In FrmCalculoIssTx.DtGrid.Rows
                sistema = LINHA.Cells(2).Value
                cadastro = LINHA.Cells(1).Value
                num_mes = LINHA.Cells(0).Value

                cod_divida = 0
                subdivida = 0

                DeletaFinanceiro(sistema, cadastro, num_mes, mes, parcela, cod_divida, subdivida)
                ' DoEvents keeps the form repainting during the loop, but it also lets other UI
                ' events run before the loop finishes.
                My.Application.DoEvents()
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Looks up the taxpayer code of a registration in tb_cadastro_fiscal. A missing registration
    ''' makes Rows(0) throw; the catch then returns 0, the same value a null taxpayer gives.
    ''' </summary>
    Public Function BuscaContribuinteIss(ByVal cadastro As Double)
        Try
            Dim resultado As Double = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select contribuinte from tb_cadastro_fiscal where cadastro = @cadastro", CadSis.conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("contribuinte")) Then
                resultado = dr("contribuinte")
            End If
            Return resultado
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts distinct registrations that already have base-level installments for the system and
    ''' year. An empty cadastro string means all registrations; otherwise only that one is counted.
    ''' </summary>
    Public Function ContaGeracaoFinanceiro(ByVal sistema As Integer, ByVal ano As Integer, ByVal cadastro As String)
        Dim cmd As New SqlCommand("", CadSis.conn)
        Dim resulado As Integer
        Dim sql As String = ""
        sql = "Select count(distinct seqsistema) from tb_cadastro_financeiro where sistema = @sistema and ano=@ano and cddivida=0 and cdsubdivida=0"
        If cadastro <> "" Then
            sql = sql & " and seqsistema=@seqsistema"
        End If
        cmd.CommandText = sql
        cmd.Parameters.Add("sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("ano", SqlDbType.Int).Value = ano
        If cadastro <> "" Then
            cmd.Parameters.Add("seqsistema", SqlDbType.Int).Value = cadastro
        End If
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        resulado = cmd.ExecuteScalar
        CadSis.conn.Close()
        Return resulado
    End Function
    ''' <summary>
    ''' Reads the baseiss amount of the exercise from tb_basetab_fiscal and returns 0 when there is
    ''' no row or the value is null. Calcular uses this amount as the base for system 3 items that
    ''' do not use the salary floor.
    ''' </summary>
    Public Function BuscaBaseIss(ByVal exercicio As Integer)
        Try
            Dim resultado As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select baseiss from tb_basetab_fiscal where exercicio = @exercicio", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(dr("baseiss")) Then
                    resultado = dr("baseiss")
                End If
            End If
            Return resultado
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns a two-element ArrayList: index 0 holds the tax code and index 1 the fixed amount.
    ''' Both are 0 when the exercise has no row or the columns are null. Calcular writes that amount
    ''' under that code once per qualifying business.
    ''' </summary>
    Public Function BuscaBaseFixoIss(ByVal exercicio As Integer)
        Try
            Dim cod_trib As Integer = 0
            Dim valor As Decimal = 0
            Dim lista As New ArrayList
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select cod_tributo_iss,valor_fixo_tributo_iss from tb_basetab_fiscal where exercicio = @exercicio", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(dr("cod_tributo_iss")) Then
                    cod_trib = dr("cod_tributo_iss")
                End If
                If Not IsDBNull(dr("valor_fixo_tributo_iss")) Then
                    valor = dr("valor_fixo_tributo_iss")
                End If
            End If
            lista.Add(cod_trib)
            lista.Add(valor)
            Return lista
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as BuscaBaseIss, but for the BaseTll column. Calcular uses this base for items
    ''' outside system 3 and for tax 7 of firm code 101.
    ''' </summary>
    Public Function BuscaBaseTx(ByVal exercicio As Integer)
        Try
            Dim resultado As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select BaseTll from tb_basetab_fiscal where exercicio = @exercicio", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                If Not IsDBNull(dr("BaseTll")) Then
                    resultado = dr("BaseTll")
                End If
            End If
            Return resultado
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Fetches the valor of one activity item for the given exercise, system and tax. A missing
    ''' item makes Rows(0) throw and the catch returns 0. An unregistered item therefore gets a zero
    ''' value, and Calcular skips writing it. The next three lookups use the same key and fall back
    ''' in the same way for their own columns.
    ''' </summary>
    Public Function BuscaValorItensCobranca(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String)
        Try
            Dim resultado As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select valor from tb_itens_fiscal where exercicio = @exercicio and sistema=@sistema and tributo=@tributo and item=@item", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            da.SelectCommand.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("valor")) Then
                resultado = dr("valor")
            End If
            Return resultado
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns valor_piso, the amount Calcular uses in place of the year base when the receipt row
    ''' has calculo_piso set. It returns 0 when the item is missing or the value is null.
    ''' </summary>
    Public Function BuscaValorPisoCobranca(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String)
        Try
            Dim resultado As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select valor_piso from tb_itens_fiscal where exercicio = @exercicio and sistema=@sistema and tributo=@tributo and item=@item", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            da.SelectCommand.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("valor_piso")) Then
                resultado = dr("valor_piso")
            End If
            Return resultado
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' tipo_cobranca decides how Calcular turns the item value into money. Type 1 uses it
    ''' unchanged, type 2 multiplies it by CadSis.WKUfm, and any other value treats it as a
    ''' percentage of a base. A missing row gives 0, which falls into the percentage case.
    ''' </summary>
    Public Function BuscaTipoCobrancaItens(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String)
        Try
            Dim resultado As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select tipo_cobranca from tb_itens_fiscal where exercicio = @exercicio and sistema=@sistema and tributo=@tributo and item=@item", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            da.SelectCommand.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("tipo_cobranca")) Then
                resultado = dr("tipo_cobranca")
            End If
            Return resultado
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the item description that Calcular copies into each calculation row. A missing item
    ''' gives the literal text "não cadastrado" rather than an empty string.
    ''' </summary>
    Public Function BuscaDescricaoItensCobranca(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String)
        Try
            Dim resultado As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select descricao from tb_itens_fiscal where exercicio = @exercicio and sistema=@sistema and tributo=@tributo and item=@item", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            da.SelectCommand.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("descricao")) Then
                resultado = dr("descricao")
            End If
            Return resultado
        Catch ex As Exception
            Return "não cadastrado"
        End Try
    End Function
    ''' <summary>
    ''' Reads vlr_expediente from the due-date setup of the exercise and system. It returns 0 when
    ''' there is no setup row or the value is null.
    ''' </summary>
    Public Function BuscaExpediente(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Try
            Dim resultado As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select vlr_expediente from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr("vlr_expediente")) Then
                resultado = dr("vlr_expediente")
            End If
            Return resultado
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Builds installments for every registration that has active calculation rows in the exercise,
    ''' or for one registration when cadastro is not empty. It reads the installment count, due
    ''' dates, single-payment date and financial fee from tb_vencimento. It returns an error text
    ''' when the setup is missing or inconsistent. Otherwise it returns the reply of the last
    ''' GravaTributosSeq call, which is empty when no registration needed installments.
    ''' </summary>
    Public Function GerarFinanceiro(ByVal exercicio As Integer, ByVal cod_sistema As Integer, ByVal cadastro As String)
        Try
            Dim sql As String = ""
            Dim resultado As String = ""
            Dim vencto_unica As String = ""
            Dim desc_unica As Decimal = 0
            Dim qtd_parcela As Integer = 0
            Dim lista_vencto As New ArrayList

            Dim vlr_expediente_finan As Decimal = 0
            Dim ds1 As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            da.Fill(ds1)
            Dim dr2 As DataRow
            If ds1.Tables(0).Rows.Count > 0 Then
                dr2 = ds1.Tables(0).Rows(0)
                ' qtd_parcela and desconto_unica are read without a null check. A null in either
                ' column throws, and the outer catch returns "Erro" followed by the exception
                ' message.
                qtd_parcela = dr2("qtd_parcela")
                If Not IsDBNull(dr2("vencto_unica")) Then
                    vencto_unica = dr2("vencto_unica")
                End If
                desc_unica = dr2("desconto_unica")

                If Not IsDBNull(dr2("vlr_expediente_finan")) Then
                    vlr_expediente_finan = dr2("vlr_expediente_finan")
                Else
                    vlr_expediente_finan = 0
                End If

                ' Due dates are taken from vencto1 to vencto12 in order, and null columns are
                ' skipped, so the list stays compact. For example, with vencto1, vencto2 and
                ' vencto4 filled, the list holds three dates and vencto4 becomes the third
                ' installment.
                If Not IsDBNull(dr2("vencto1")) Then lista_vencto.Add(dr2("vencto1"))
                If Not IsDBNull(dr2("vencto2")) Then lista_vencto.Add(dr2("vencto2"))
                If Not IsDBNull(dr2("vencto3")) Then lista_vencto.Add(dr2("vencto3"))
                If Not IsDBNull(dr2("vencto4")) Then lista_vencto.Add(dr2("vencto4"))
                If Not IsDBNull(dr2("vencto5")) Then lista_vencto.Add(dr2("vencto5"))
                If Not IsDBNull(dr2("vencto6")) Then lista_vencto.Add(dr2("vencto6"))
                If Not IsDBNull(dr2("vencto7")) Then lista_vencto.Add(dr2("vencto7"))
                If Not IsDBNull(dr2("vencto8")) Then lista_vencto.Add(dr2("vencto8"))
                If Not IsDBNull(dr2("vencto9")) Then lista_vencto.Add(dr2("vencto9"))
                If Not IsDBNull(dr2("vencto10")) Then lista_vencto.Add(dr2("vencto10"))
                If Not IsDBNull(dr2("vencto11")) Then lista_vencto.Add(dr2("vencto11"))
                If Not IsDBNull(dr2("vencto12")) Then lista_vencto.Add(dr2("vencto12"))
            Else
                MsgBox("Erro na geração do Financeiro, Favor cadastrar vencimento(s)!")
                Return "Erro"
            End If

            ' The number of filled due dates must equal qtd_parcela. For example, 3 dates with
            ' qtd_parcela 4 stop here with the mismatch message, and nothing is written.
            If lista_vencto.Count = 0 Then
                Return "Vencimento Não Cadastrado!"
            ElseIf lista_vencto.Count <> qtd_parcela Then
                Return "Vencimentos Não Conferem com a quantidade de Parcelas!"
            Else

                ' The registration list is not filtered by system. The cod_sistema passed in takes
                ' effect only through VerificaFinanceiro and the sum query inside
                ' GravaTributosSeq.
                sql = "Select distinct exercicio,cadastro from tb_calculo_isstx where exercicio=@exerc and data_exclusao is null"
                If cadastro <> "" Then
                    sql = sql & " and cadastro=@cadastro"
                End If
                sql = sql & " order by exercicio,cadastro"
                Dim verifica As Integer = 0
                Dim ds As New DataSet
                Dim da1 As New SqlDataAdapter(sql, CadSis.conn)
                da1.SelectCommand.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
                If cadastro <> "" Then
                    da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                End If

                da1.Fill(ds)
                For Each row As DataRow In ds.Tables(0).Rows
                    ' Registrations that already have any base-level installment row for the year
                    ' are skipped, so a second run generates only the missing ones. To regenerate
                    ' a registration, its existing installments must first be removed, for example
                    ' with DeletaFinanceiro, which removes unpaid ones only.
                    verifica = VerificaFinanceiro(cod_sistema, row("cadastro"), exercicio)
                    If verifica = 0 Then
                        resultado = GravaTributosSeq(exercicio, cod_sistema, row("cadastro"), lista_vencto, qtd_parcela, vencto_unica, vlr_expediente_finan)
                    End If

                Next
                ' Only the reply of the last registration processed is returned; replies from
                ' earlier registrations are overwritten in the loop.
                Return resultado
            End If
        Catch ex As Exception
            Return "Erro" & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Writes the per-tax installment rows for one registration, then the summary rows. Active
    ''' calculation rows are summed per tax code, and each sum is split over the installments
    ''' through GravarFinanceiroSeq. An extra installment numbered 0 is added for the single payment
    ''' when Unica holds a date. Finally GravaFinan condenses the detail rows into one financial row
    ''' per installment.
    ''' </summary>
    Public Function GravaTributosSeq(ByVal exercicio As Integer, ByVal Sistema As Integer, ByVal cadastro As Double, ByVal Vencimento As ArrayList, ByVal QtdParcela As Integer, ByVal Unica As String, ByVal VlrExpFinan As Decimal)
        Dim resposta As String = ""
        Dim seq As Integer = 0
        Dim soma_tributo As Decimal = 0
        Dim vcontribuinte As Double = 0
        Dim valorparcela As Decimal = 0
        Dim unica_vencimento As Date
        ' The single-payment date is converted from text using the current culture. When Unica is
        ' empty the variable is never assigned and is never read.
        If Unica <> "" Then
            unica_vencimento = Unica
        End If
        Try
            Dim ds As New DataSet
            ' Grouping by tributo gives one summed value per tax. For example, two tax-1 items of
            ' 30.00 and 20.00 plus a tax-99 row of 5.00 give the rows (1, 50.00) and (99, 5.00).
            Dim da As New SqlDataAdapter("Select exercicio,cadastro,sistema,tributo,sum(valor) as vvalor from tb_calculo_isstx where exercicio=" & exercicio & " and cadastro = " & cadastro & " and sistema = " & Sistema & " and data_exclusao is null group by exercicio,cadastro,sistema,tributo order by tributo", CadSis.conn)
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                seq = 0
                soma_tributo = 0

                ' With one installment the whole sum goes to installment 1 at the first due date,
                ' with the year and month taken from that date.
                If QtdParcela = 1 Then
                    valorparcela = row("vvalor")
                    ' Tax code 99 is the code Calcular uses for the expediente row. The financial
                    ' fee from the due-date setup is added on top of it.
                    If row("tributo").ToString = "99" And VlrExpFinan <> 0 Then
                        valorparcela = valorparcela + VlrExpFinan
                    End If
                    ' Debt and subdebt are always written as 0, the same base level that
                    ' VerificaFinanceiro and GravaFinan look at.
                    resposta = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(Vencimento(0)), Month(Vencimento(0)), 1, 0, 0, row("tributo").ToString, valorparcela, Vencimento(0))
                Else
                    Dim primeiraparcela As New ArrayList
                    Dim cont As Integer
                    Dim valor_primeira_parcela As Decimal = 0
                    Dim valor_demais_parcela As Decimal = 0
                    ' Only index 0 (used for installment 1) and index 1 (used for every later
                    ' installment) of the list returned by ValorParcelas are read.
                    primeiraparcela = objGeral.ValorParcelas(row("vvalor").ToString, QtdParcela, 0)

                    ' For tax 99 the financial fee is added to every installment. With 3
                    ' installments and a fee of 2.00, the tax-99 total grows by 6.00 across the
                    ' plan.
                    If row("tributo").ToString = "99" And VlrExpFinan <> 0 Then
                        valor_primeira_parcela = primeiraparcela(0) + VlrExpFinan
                        valor_demais_parcela = primeiraparcela(1) + VlrExpFinan
                    Else
                        valor_primeira_parcela = primeiraparcela(0)
                        valor_demais_parcela = primeiraparcela(1)
                    End If
                    ' Installment cont uses the due date at index cont − 1, so the list must hold
                    ' at least QtdParcela dates. Both callers check that the counts are equal
                    ' before calling.
                    For cont = 1 To QtdParcela
                        If cont = 1 Then
                            resposta = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(Vencimento(cont - 1)), Month(Vencimento(cont - 1)), cont, 0, 0, row("tributo").ToString, valor_primeira_parcela, Vencimento(cont - 1))
                        Else
                            resposta = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(Vencimento(cont - 1)), Month(Vencimento(cont - 1)), cont, 0, 0, row("tributo").ToString, valor_demais_parcela, Vencimento(cont - 1))
                        End If

                        My.Application.DoEvents()
                    Next
                End If
                'PARCELA UNICA
                If Unica <> "" Then
                    ' The single payment carries the full sum of the tax, plus the financial fee
                    ' for tax 99, as installment number 0. It is stored alongside the regular
                    ' installments rather than replacing them.
                    valorparcela = row("vvalor")
                    If row("tributo").ToString = "99" And VlrExpFinan <> 0 Then
                        valorparcela = valorparcela + VlrExpFinan
                    End If
                    resposta = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(unica_vencimento), Month(unica_vencimento), 0, 0, 0, row("tributo").ToString, valorparcela, unica_vencimento)
                End If
            Next
            ' The summary rows need the taxpayer code. A registration missing from
            ' tb_cadastro_fiscal gets 0 here.
            vcontribuinte = BuscaContribuinteIss(cadastro)
            ' This must run after every tax of the registration has been written, because
            ' GravaFinan sums the detail rows per installment; calling it earlier would miss the
            ' taxes not yet written. Its "Erro" is passed on.
            If GravaFinan(vcontribuinte, Sistema, cadastro, exercicio, 0, 0) = "Erro" Then Return "Erro"
            ' Only the reply of the last GravarFinanceiroSeq call is returned; earlier replies are
            ' overwritten in the loops.
            Return resposta
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Sums tb_cadastro_financeiro_seq per installment (year, month, installment number, debt,
    ''' subdebt and due date) for one registration. It writes one tb_cadastro_financeiro row per
    ''' group, each with a fresh number from BuscaNossoNumero. Because the due date is part of the
    ''' grouping, detail rows of one installment with different due dates become separate summary
    ''' rows.
    ''' </summary>
    Public Function GravaFinan(ByVal contribuinte As Integer, ByVal sistema As Integer, _
                                ByVal seqsistema As Double, ByVal ano As Integer, _
                                ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Try
            Dim respostae As String = ""
            Dim seq As Integer


            Dim da As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,sum(valor) as valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano=@ano and cddivida = @cddivida and cdsubdivida = @cdsubdivida group by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento", CadSis.conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            Dim ds As New DataSet
            da.Fill(ds)
            For Each rowg As DataRow In ds.Tables(0).Rows
                ' Each summary row requests its own number. A registration with 4 installments
                ' plus a single payment therefore uses five numbers.
                seq = objGeral.BuscaNossoNumero()
                objGeral.GravarFinanceiro(contribuinte, sistema, seqsistema, rowg("ano").ToString, rowg("mes").ToString, rowg("parcela").ToString, cddivida, _
                                               cdsubdivida, rowg("valor").ToString, rowg("vencimento").ToString, seq)
            Next
            Return respostae
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Fills the taxpayer combo with every registration joined to its taxpayer, sorted by name. The
    ''' combo displays the name and holds the registration number as its value. The inner join
    ''' leaves out registrations whose taxpayer code has no match in tb_contribuinte. Errors are
    ''' swallowed and leave the combo unchanged.
    ''' </summary>
    Public Sub AlimentaCadastroIss()
        Try
            Dim da2 As New SqlDataAdapter("select tb_cadastro_fiscal.cadastro as cad,contri.nome as nom from tb_cadastro_fiscal inner join tb_contribuinte as contri on tb_cadastro_fiscal.contribuinte = contri.codigo order by contri.nome", CadSis.conn)
            Dim ds As New DataSet()
            da2.Fill(ds)
            FrmCalculoIssTx.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmCalculoIssTx.CmbContribuinte.DisplayMember = "nom"
            FrmCalculoIssTx.CmbContribuinte.ValueMember = "cad"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Restores the form's filters: the exercise from WkExercicio, the first module entry, an empty
    ''' registration and a combo value of -1.
    ''' </summary>
    Public Sub Limpar()
        FrmCalculoIssTx.TxtExercicio.Text = WkExercicio
        FrmCalculoIssTx.CmbModulo.SelectedIndex = 0
        FrmCalculoIssTx.TxtCadastro.Text = ""
        FrmCalculoIssTx.CmbContribuinte.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Shows the active calculation rows of one exercise and system in the grid, optionally limited
    ''' to one registration. Widths, headers and alignment are set by column position. The SELECT
    ''' must therefore keep the order exercicio, cadastro, sistema, tributo, item, descricao_item,
    ''' base, valor. DeletaFinan also reads cells 0 to 2 by position.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer,
                             ByVal cadastro As String, ByVal sistema As Integer)
        Try
            Dim ds As New DataSet()
            Dim vcomando As String
            vcomando = "SELECT calculo.exercicio,calculo.cadastro,calculo.sistema,calculo.tributo,calculo.item,calculo.descricao_item,calculo.base,calculo.valor from tb_calculo_isstx as calculo where calculo.data_exclusao is null and calculo.exercicio=@exercicio and calculo.sistema=@sistema "

            If cadastro <> "" Then
                vcomando = vcomando & " and calculo.cadastro=@cadastro "
            End If
            vcomando = vcomando & "ORDER BY calculo.exercicio,calculo.cadastro"

            Dim cmd4 As New SqlCommand(vcomando, CadSis.conn)

            Try
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                cmd4.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                cmd4.Parameters.Add("sistema", SqlDbType.Int).Value = sistema
                If cadastro <> "" Then
                    cmd4.Parameters.Add("cadastro", SqlDbType.BigInt).Value = cadastro
                End If

                Dim da2 As New SqlDataAdapter(cmd4)
                ' Constraint checking is switched off on the DataSet before the fill, so rows are
                ' loaded as the server returns them.
                ds.EnforceConstraints = False
                da2.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' The shared connection is closed in Finally, so a failed fill does not leave it
                ' open. In that case the DataSet has no table, the binding steps below throw, and
                ' the outer catch swallows the exception.
                CadSis.conn.Close()
                cmd4.Dispose()
            End Try
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 70
            grid.Columns(1).Width = 70
            grid.Columns(2).Width = 70
            grid.Columns(3).Width = 30
            grid.Columns(4).Width = 80
            grid.Columns(5).Width = 200
            grid.Columns(6).Width = 80
            grid.Columns(7).Width = 100
            grid.Columns(0).HeaderText = "Exercício"
            grid.Columns(1).HeaderText = "Cadastro"
            grid.Columns(2).HeaderText = "Sistema"
            grid.Columns(3).HeaderText = "Trib."
            grid.Columns(4).HeaderText = "Item"
            grid.Columns(5).HeaderText = "Descr."
            grid.Columns(6).HeaderText = "Base"
            grid.Columns(7).HeaderText = "Valor"
            grid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            grid.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Cancels calculation rows without deleting them by stamping data_exclusao and
    ''' usuario_exclusao on every still-active row of the exercise and system, or of one
    ''' registration when cadastro is given. Every query in this class filters on data_exclusao is
    ''' null. Cancelled rows therefore disappear from the grid, from installment generation and from
    ''' VerificaCalculoIssTx, but remain in the table.
    ''' </summary>
    Public Sub DeletaBaseIss(ByVal Exercicio As Integer, ByVal Cadastro As String, ByVal Sistema As Integer)
        Dim cmd As New SqlCommand("", CadSis.conn)
        If Cadastro = "" Then
            ' The data_exclusao is null filter keeps the first cancellation stamp on rows already
            ' cancelled, so a second cancel changes nothing.
            cmd.CommandText = "update tb_calculo_isstx set data_exclusao = GETDATE(),usuario_exclusao=" & CadSis.WkCodUsuario & " where exercicio = " & Exercicio & " and sistema = " & Sistema & " and data_exclusao is null"
        Else
            cmd.CommandText = "update tb_calculo_isstx set data_exclusao = GETDATE(),usuario_exclusao=" & CadSis.WkCodUsuario & " where exercicio = " & Exercicio & "  and sistema = " & Sistema & " and cadastro = @cadastro and data_exclusao is null"
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
        End If

        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        cmd.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Counts active calculation rows for the exercise and system, optionally for one registration.
    ''' Calcular does not check for existing rows itself. A second Calcular run without
    ''' DeletaBaseIss in between appends another set of rows, and GravaTributosSeq would sum both
    ''' sets together.
    ''' </summary>
    Public Function VerificaCalculoIssTx(ByVal exercicio As Integer, ByVal cadastro As String, ByVal sistema As Integer)
        Dim cmd As New SqlCommand("", CadSis.conn)
        Dim resultado As Integer
        If cadastro = "" Then
            cmd.CommandText = "Select count(*) from tb_calculo_isstx where data_exclusao is null and exercicio = " & exercicio & " and sistema = " & sistema
        Else
            cmd.CommandText = "Select count(*) from tb_calculo_isstx where data_exclusao is null and exercicio = " & exercicio & " and cadastro = @cadastro and sistema = " & sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        End If

        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        resultado = cmd.ExecuteScalar
        CadSis.conn.Close()
        Return resultado
    End Function

    ''' <summary>
    ''' Computes the yearly amounts for every active business inside the municipality, or for one
    ''' registration. It writes one tb_calculo_isstx row per taxed item, plus expediente and
    ''' publicity rows where they apply. For each business it checks the exemption, walks the
    ''' receipt rows for the system, and values each item by its charge type. It then applies
    ''' pro-rating and the adjustments for each CadSis.WkCodFirma value, and writes non-zero
    ''' results. It returns "" on success or "Erro" on any exception; rows already written stay.
    ''' </summary>
    Public Function Calcular(ByVal exercicio As Integer, ByVal cadastro As String, ByVal sistema As Integer, ByVal expediente As Decimal)
        Try
            Dim retorno As String = ""
            Dim ds As New DataSet
            Dim sql As String = ""
            Dim vcadastro As Double = 0

            Dim vprop As String = ""
            Dim vsistema As Integer = 0
            Dim tributo As Integer = 0
            Dim item As String = ""
            Dim valor As Decimal = 0
            Dim vbase As Decimal = 0
            Dim valortotitem As Decimal = 0
            Dim valoritem As Decimal = 0
            Dim descricao_item As String = ""
            Dim vprefixado As String = ""
            Dim tipo_cobranca As Integer = 0
            Dim dt_abertura As Date
            Dim mes_cobrar As Integer = 0
            Dim prop As Integer = 0
            Dim grava_exp As String = ""
            Dim lista_base As New ArrayList
            Dim vsocios As Integer = 0
            Dim calculo_piso As Boolean = False

            ' Year-level settings are read once before the loop: whether pro-rating is on, the
            ' fixed publicity code and amount, and the two base amounts.
            Dim pro_apurado As String = VerificaParametrosProporcional(exercicio)

            lista_base = BuscaBaseFixoIss(exercicio)
            Dim cod_iss As Integer = lista_base(0)
            Dim valor_base_fixo_iss As Decimal = lista_base(1)

            Dim baseiss As Decimal = BuscaBaseIss(exercicio)
            Dim basetl As Decimal = BuscaBaseTx(exercicio)

            Dim areafinanceira As Decimal = 0
            Dim codigo_isencao As Integer = 0
            Dim isento_parcial As String = ""
            Dim codigo_sistema As Integer = 0

            ' Only businesses with no cancellation date and a fora_municipio of null, 'N' or empty
            ' are calculated. Businesses marked as outside the municipality produce no rows.
            sql = "Select * from tb_cadastro_fiscal where data_cancelamento is null and (fora_municipio is null or fora_municipio = 'N' or fora_municipio = '') "
            If cadastro <> "" Then
                sql = sql & " and cadastro=@cadastro"
            End If
            sql = sql & " order by cadastro"
            Dim da As New SqlDataAdapter(sql, CadSis.conn)
            If cadastro <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If

            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                vcadastro = row("cadastro").ToString
                If Not IsDBNull(row("codigo_isencao")) Then
                    codigo_isencao = row("codigo_isencao")
                Else
                    codigo_isencao = 0
                End If
                If Not IsDBNull(row("data_abertura")) Then
                    ' A null opening date leaves dt_abertura at the Date default, whose year is 1.
                    ' None of the opening-year pro-rating rules below can then apply.
                    dt_abertura = row("data_abertura")
                Else
                    dt_abertura = Nothing
                End If
                If Not IsDBNull(row("area_predio")) Then
                    areafinanceira = row("area_predio")
                Else
                    areafinanceira = 0
                End If

                If Not IsDBNull(row("data_cancelamento")) Then
                    GoTo proximo
                Else
                    isento_parcial = ""


                    ' The exemption is judged by the first character of the text BuscaIsencao
                    ' returns. A 0, 1 or 2 skips the business entirely; any other text, including
                    ' an empty one for a null observation, lets it be calculated.
                    If codigo_isencao > 0 Then
                        isento_parcial = BuscaIsencao(codigo_isencao, sistema)

                        If Mid(isento_parcial, 1, 1) = "1" Then
                            GoTo proximo
                        ElseIf Mid(isento_parcial, 1, 1) = "2" Then
                            GoTo proximo
                        ElseIf Mid(isento_parcial, 1, 1) = "0" Then
                            GoTo proximo
                        End If
                    End If

                    Dim ds_tributo As New DataSet
                    ' Receipt rows link the business to its taxed items for the selected system. A
                    ' business with no receipt rows gets no item rows and no expediente row, but
                    ' it can still get the publicity row below.
                    Dim da_tributo As New SqlDataAdapter("Select * from tb_cadastro_fiscal_receitas where cadastro=@cadastro and sistema=@sistema order by sistema,cod_tributo", CadSis.conn)
                    da_tributo.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = vcadastro
                    da_tributo.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    da_tributo.Fill(ds_tributo)

                    For Each row1 As DataRow In ds_tributo.Tables(0).Rows
                        grava_exp = ""
                        ' An MEI regime jumps out at the first receipt row to the end of the
                        ' business. MEI businesses with receipts therefore get no rows at all, not
                        ' even expediente or publicity.
                        If Not IsDBNull(row("regime")) Then
                            If row("regime") = "MEI" Then
                                GoTo proximo
                            End If
                        End If


                        vsistema = row1("sistema").ToString
                        tributo = row1("cod_tributo").ToString
                        item = row1("item_atividade").ToString
                        If IsDBNull(row1("calculo_piso")) Then
                            calculo_piso = False
                        Else
                            ' The Boolean comes from the column's string form, which for a bit
                            ' column is True or False.
                            calculo_piso = row1("calculo_piso").ToString
                        End If


                        vbase = BuscaValorItensCobranca(exercicio, vsistema, tributo, item)
                        Dim valor_piso As Decimal = BuscaValorPisoCobranca(exercicio, vsistema, tributo, item)
                        descricao_item = BuscaDescricaoItensCobranca(exercicio, vsistema, tributo, item)
                        tipo_cobranca = BuscaTipoCobrancaItens(exercicio, vsistema, tributo, item)
                        ' A missing floor amount only raises a warning. The percentage branches
                        ' then compute with valor_piso 0, which gives a zero value, so the item is
                        ' skipped.
                        If calculo_piso And valor_piso = 0 Then
                            MsgBox("Falta Cadastrar Valor Base do Piso Salarial para o item: " & item & " tributo: " & tributo)
                        End If
                        ' Charge type 1 takes the item value as money, so vbase 80.00 gives 80.00.
                        ' Type 2 multiplies it by CadSis.WKUfm and rounds to two places, so 3 at
                        ' 50.00 gives 150.00.
                        If tipo_cobranca = 1 Then
                            valortotitem = vbase
                        ElseIf tipo_cobranca = 2 Then
                            valortotitem = Math.Round(vbase * CadSis.WKUfm, 2)
                        Else
                            ' Other charge types treat vbase as a percentage: with a base of
                            ' 1500.00 and vbase 5, the item costs 1500.00 × 5 / 100 = 75.00.
                            ' System 3 uses baseiss as its base and other systems use basetl. The
                            ' floor amount replaces either base when calculo_piso is set.
                            If vsistema = 3 Then
                                ' For firm code 101, tax 6 is not divided by 100, so vbase acts as
                                ' a multiplier: a base of 1500.00 with vbase 2 gives 3000.00. Tax
                                ' 7 for that firm takes basetl instead of baseiss.
                                If CadSis.WkCodFirma = 101 And tributo = 6 Then
                                    If calculo_piso Then
                                        valortotitem = Math.Round(valor_piso * vbase, 2)
                                    Else
                                        valortotitem = Math.Round(baseiss * vbase, 2)
                                    End If
                                ElseIf CadSis.WkCodFirma = 101 And tributo = 7 Then
                                    If calculo_piso Then
                                        valortotitem = Math.Round((valor_piso * vbase) / 100, 2)
                                    Else
                                        valortotitem = Math.Round((basetl * vbase) / 100, 2)
                                    End If
                                Else
                                    If calculo_piso Then
                                        valortotitem = Math.Round((valor_piso * vbase) / 100, 2)
                                    Else
                                        valortotitem = Math.Round((baseiss * vbase) / 100, 2)
                                    End If
                                End If
                            Else
                                If calculo_piso Then
                                    valortotitem = Math.Round((valor_piso * vbase) / 100, 2)
                                Else
                                    valortotitem = Math.Round((basetl * vbase) / 100, 2)
                                End If

                            End If
                        End If

                        ' Pro-rating charges only the months from the opening month to December,
                        ' and only for businesses opened in the exercise year. An April opening
                        ' gives 12 − (4 − 1) = 9 months, so 120.00 becomes 120.00 / 12 × 9 =
                        ' 90.00.
                        If pro_apurado = "S" Then
                            If Year(dt_abertura) = exercicio Then
                                mes_cobrar = Month(dt_abertura)
                                mes_cobrar = mes_cobrar - 1
                                mes_cobrar = 12 - mes_cobrar
                                valortotitem = Math.Round(valortotitem / 12 * mes_cobrar, 2)
                            End If
                        End If
                        ' Firm codes 15 and 17 multiply the value by CadSis.WKUfm; firm code 62
                        ' multiplies by it and divides by 100. A WKUfm of zero leaves the value
                        ' unchanged rather than zeroing it.
                        If (CadSis.WkCodFirma = 15 Or CadSis.WkCodFirma = 62 Or CadSis.WkCodFirma = 17) Then
                            If CadSis.WKUfm <> 0 Then
                                If CadSis.WkCodFirma = 15 Or CadSis.WkCodFirma = 17 Then
                                    valortotitem = Math.Round((valortotitem * CadSis.WKUfm), 2)
                                Else
                                    valortotitem = Math.Round((valortotitem * CadSis.WKUfm) / 100, 2)
                                End If
                            End If
                        End If
                        If CadSis.WkCodFirma <> 62 Then

                            ' For firm code 21, a business with a regime is pro-rated only when it
                            ' opened after June of the exercise year. A July opening gives 12 − 6
                            ' = 6 months, so 100.00 becomes 50.00. This step runs after the
                            ' general pro-rating, so when both apply the value is reduced twice.
                            If CadSis.WkCodFirma = 21 And (Not IsDBNull(row("regime"))) Then
                                If Year(dt_abertura) = exercicio And Month(dt_abertura) > 6 Then
                                    mes_cobrar = Month(dt_abertura)
                                    mes_cobrar = mes_cobrar - 1
                                    mes_cobrar = 12 - mes_cobrar
                                    valortotitem = Math.Round(valortotitem / 12 * mes_cobrar, 2)
                                End If
                                ' ME and EPP businesses opened in the exercise year get 20% off
                                ' system 3 tax 7, so 50.00 becomes 50.00 − 10.00 = 40.00.
                                If row("regime") = "ME" Or row("regime") = "EPP" Then
                                    If vsistema = 3 And tributo = 7 And Year(dt_abertura) = exercicio Then
                                        valortotitem = Math.Round(valortotitem - ((valortotitem * 20) / 100), 2)
                                    Else

                                    End If
                                End If
                            End If
                        Else
                            ' For firm code 62, system 4 items replace everything computed so far
                            ' with an area charge: the quantity from CalculoArea times
                            ' CadSis.WKUfm. For example, quantity 3 at 40.00 gives 120.00. A
                            ' missing area table only raises a warning and gives quantity 0.
                            If vsistema = 4 Then
                                If Area(exercicio) = 0 Then
                                    MsgBox("Favor Cadastrar áreas (tb_fiscal_valor_area) para o exercício!")
                                End If
                                Dim vqtd As Decimal = CalculoArea(exercicio, areafinanceira)
                                valortotitem = Math.Round(vqtd * CadSis.WKUfm, 2)
                            End If
                        End If
356:                    If valortotitem = 0 Then
                            ' A zero value writes nothing, and grava_exp stays empty for this
                            ' item.
                            GoTo proximo1
                        End If

                        '***************************************
                        If vsistema = 3 And tributo = 1 And row("notaeletronica").ToString = "Sim" Then
                            ' For system 3 tax 1 with notaeletronica "Sim", the item is written
                            ' only for the regimes FIXO ANUAL, AUTONOMO and SOCIEDADE SIMPLES; a
                            ' null or any other regime skips it. For SOCIEDADE SIMPLES the value
                            ' is multiplied by the partner count, so 200.00 with 3 partners gives
                            ' 600.00; with no partners the value stays as it is.
                            If Not IsDBNull(row("regime")) Then

                                If row("regime") = "FIXO ANUAL" Or row("regime") = "AUTONOMO" Or row("regime") = "SOCIEDADE SIMPLES" Then
                                    If row("regime") = "SOCIEDADE SIMPLES" Then
                                        vsocios = BuscaSocios(3, vcadastro)
                                        If vsocios > 0 Then
                                            valortotitem = valortotitem * vsocios
                                        End If
                                    End If
                                    Gravar(exercicio, vcadastro, vsistema, tributo, item, vbase, valortotitem, descricao_item)
                                Else
                                    GoTo proximo1
                                End If

                            Else
                                GoTo proximo1
                            End If
                        Else
                            ' Firm code 62 stores CadSis.WKUfm in the base column instead of the
                            ' item value.
                            If CadSis.WkCodFirma = 62 Then
                                Gravar(exercicio, vcadastro, vsistema, tributo, item, CadSis.WKUfm, valortotitem, descricao_item)
                            Else
                                Gravar(exercicio, vcadastro, vsistema, tributo, item, vbase, valortotitem, descricao_item)
                            End If

                        End If
                        ' grava_exp is cleared at the start of every item, so after the loop it
                        ' reflects only the last receipt row. The expediente row below is written
                        ' only when that last item was recorded.
                        grava_exp = "S"
proximo1:
888:
                    Next
                    ' The expediente row is written with tax code 99, an empty item and a base of
                    ' 0, under the system of the last receipt row. GravaTributosSeq later adds the
                    ' financial fee to this code.
                    If expediente <> 0 And ds_tributo.Tables(0).Rows.Count > 0 And grava_exp = "S" Then
                        Gravar(exercicio, vcadastro, vsistema, 99, "", 0, expediente, "Taxa de Expediente")
                    End If
                    ' The publicity amount from BuscaBaseFixoIss is written once per business
                    ' whose regime is not null and is neither AUTONOMO nor MEI. This happens
                    ' whatever its receipt rows produced; a null regime gets no publicity row.
                    If Not IsDBNull(row("regime")) Then
                        If row("regime") <> "AUTONOMO" And row("regime") <> "MEI" And valor_base_fixo_iss > 0 Then
                            Gravar(exercicio, vcadastro, sistema, cod_iss, "", 0, valor_base_fixo_iss, "Taxa de Publicidade")
                        End If
                    End If
                    ds_tributo = Nothing
                    da_tributo = Nothing

proximo:
                End If
999:            My.Application.DoEvents()
            Next
            Return retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Counts partners in tb_socios for the system and registration. An error returns 0, which
    ''' Calcular treats as no multiplication.
    ''' </summary>
    Public Function BuscaSocios(ByVal sistema As Integer, ByVal cadastro As Double)
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)
            Dim resultado As Integer
            cmd.CommandText = "Select count(*) from tb_socios where sistema = " & sistema & " and cadastro = " & cadastro
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            resultado = cmd.ExecuteScalar
            CadSis.conn.Close()
            Return resultado
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns "S" when tb_parametros has calc_mobil_propor = 'S' for the exercise, otherwise "N".
    ''' A database error also returns "N", which turns pro-rating off.
    ''' </summary>
    Public Function VerificaParametrosProporcional(ByVal exercicio As Integer)
        Try
            Dim cmd As New SqlCommand("", CadSis.conn)
            Dim resultado As Integer
            cmd.CommandText = "Select count(*) from tb_parametros where exercicio = " & exercicio & " and calc_mobil_propor = 'S'"
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            resultado = cmd.ExecuteScalar
            CadSis.conn.Close()
            If resultado > 0 Then
                Return "S"
            Else
                Return "N"
            End If
        Catch ex As Exception
            Return "N"
        End Try

    End Function
    ''' <summary>
    ''' Returns the observacao text of an exemption type for the system, or an empty string when it
    ''' is null. A missing type shows a message and returns an empty string, so the business is
    ''' calculated.
    ''' </summary>
    Public Function BuscaIsencao(ByVal codigo_isencao As Integer, ByVal cod_sistema As Integer)
        Dim isento As String = ""
        Try
            Dim ds1 As New DataSet
            Dim da1 As New SqlDataAdapter("Select * from tb_tipoisencao where codigo = @codigo and codigo_sistema=@cod_sistema", CadSis.conn)
            da1.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo_isencao
            da1.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            da1.Fill(ds1)
            If ds1.Tables(0).Rows.Count > 0 Then
                Dim dr2 As DataRow = ds1.Tables(0).Rows(0)

                If Not IsDBNull(dr2("observacao")) Then
                    isento = dr2("observacao")
                End If
            Else
                MsgBox("Favor Tipo de Isenção: " & codigo_isencao & " não encontrado para o sistema: " & cod_sistema)
            End If
            Return isento
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Inserts one calculation row stamped with the current user and the current time. It opens and
    ''' closes its own connection from CadSis.StringConexao and leaves CadSis.conn untouched. Any
    ''' exception propagates to Calcular, whose catch ends the run and keeps the rows already
    ''' written.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal sistema As Integer, _
                      ByVal tributo As Integer, ByVal item As String, ByVal base As Decimal, _
                      ByVal valor As Decimal, ByVal descricao_item As String)
        Dim conn1 As New SqlConnection(CadSis.StringConexao)
        Dim cmd As New SqlCommand("", conn1)
        cmd.CommandText = "INSERT INTO tb_calculo_isstx(exercicio,cadastro,sistema,tributo,item,base,valor,descricao_item,usuario,data) VALUES (@exercicio,@cadastro,@sistema,@tributo,@item,@base,@valor,@descricao_item,@usuario,@data)"

        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
        cmd.Parameters.Add("@base", SqlDbType.Decimal).Value = base
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@descricao_item", SqlDbType.VarChar).Value = descricao_item
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        conn1.Open()
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as GerarFinanceiro, but the installment count and due dates come from
    ''' the form's TxtQtdParcela and TxtVencimento1 to TxtVencimento12 boxes. Only the financial fee
    ''' is read from tb_vencimento. No single-payment installment is produced because vencto_unica
    ''' stays empty.
    ''' </summary>
    Public Function GerarFinanceiroOpcional(ByVal exercicio As Integer, ByVal cod_sistema As Integer, ByVal cadastro As String)
        Try
            Dim sql As String = ""
            Dim resultado As String = ""
            Dim vencto_unica As String = ""
            Dim desc_unica As Decimal = 0
            Dim qtd_parcela As Integer = 0
            Dim lista_vencto As New ArrayList

            Dim vlr_expediente_finan As Decimal = 0
            Dim ds1 As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            da.Fill(ds1)
            ' With no due-date setup for the exercise and system, Rows(0) throws and the method
            ' returns "Erro", even though the dates themselves come from the form.
            Dim dr2 As DataRow = ds1.Tables(0).Rows(0)

            qtd_parcela = Convert.ToInt32(FrmCalculoIssTx.TxtQtdParcela.Value)
            If Not IsDBNull(dr2("vlr_expediente_finan")) Then
                vlr_expediente_finan = dr2("vlr_expediente_finan")
            Else
                vlr_expediente_finan = 0
            End If

            ' Empty boxes are skipped and the rest are kept as text, so boxes 1 and 3 filled give
            ' a two-date list. GravaTributosSeq applies Year and Month to these values, so each
            ' must parse as a date in the current culture.
            If FrmCalculoIssTx.TxtVencimento1.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento1.Text)
            If FrmCalculoIssTx.TxtVencimento2.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento2.Text)
            If FrmCalculoIssTx.TxtVencimento3.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento3.Text)
            If FrmCalculoIssTx.TxtVencimento4.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento4.Text)
            If FrmCalculoIssTx.TxtVencimento5.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento5.Text)
            If FrmCalculoIssTx.TxtVencimento6.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento6.Text)
            If FrmCalculoIssTx.TxtVencimento7.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento7.Text)
            If FrmCalculoIssTx.TxtVencimento8.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento8.Text)
            If FrmCalculoIssTx.TxtVencimento9.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento9.Text)
            If FrmCalculoIssTx.TxtVencimento10.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento10.Text)
            If FrmCalculoIssTx.TxtVencimento11.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento11.Text)
            If FrmCalculoIssTx.TxtVencimento12.Text <> "" Then lista_vencto.Add(FrmCalculoIssTx.TxtVencimento12.Text)

            If lista_vencto.Count = 0 Then
                Return "Vencimento Não Cadastrado!"
            ElseIf lista_vencto.Count <> qtd_parcela Then
                Return "Vencimentos Não Conferem com a quantidade de Parcelas!"
            Else

                sql = "Select distinct exercicio,cadastro from tb_calculo_isstx where exercicio=@exerc and data_exclusao is null"
                If cadastro <> "" Then
                    sql = sql & " and cadastro=@cadastro"
                End If
                sql = sql & " order by exercicio,cadastro"
                Dim verifica As Integer = 0
                Dim ds As New DataSet
                Dim da1 As New SqlDataAdapter(sql, CadSis.conn)
                da1.SelectCommand.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
                If cadastro <> "" Then
                    da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                End If

                da1.Fill(ds)
                For Each row As DataRow In ds.Tables(0).Rows
                    verifica = VerificaFinanceiro(cod_sistema, row("cadastro"), exercicio)
                    If verifica = 0 Then
                        resultado = GravaTributosSeq(exercicio, cod_sistema, row("cadastro"), lista_vencto, qtd_parcela, vencto_unica, vlr_expediente_finan)
                    End If

                Next
                ' Only the reply of the last GravaTributosSeq call is returned; it is empty when
                ' every registration already had installments.
                Return resultado
            End If
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Adds up the quantities of the exercise's area bands until the first band whose medidafin is
    ''' at least the area, including that band. With bands (50, 1), (100, 2), (200, 3), an area of
    ''' 80 gives 1 + 2 = 3. An area above every band gives the sum of all bands, and an empty table
    ''' gives 0. Bands are read in whatever order the server returns them.
    ''' </summary>
    Public Function CalculoArea(ByVal exercicio As Integer, ByVal area As Decimal)
        Dim qtd As Integer = 0
        Dim resulta As Decimal = 0

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_fiscal_valor_area where exercicio=@exercicio", CadSis.conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.Fill(ds)
        For Each row As DataRow In ds.Tables(0).Rows
            If area <= row("medidafin") Then
                resulta = resulta + row("quantidade")
                Exit For
            End If
            resulta = resulta + row("quantidade")

        Next
        Return resulta
    End Function
    ''' <summary>
    ''' Counts the area bands registered for the exercise. Calcular uses this count only to warn
    ''' when there are none.
    ''' </summary>
    Public Function Area(ByVal exercicio As Integer)
        Dim resultado As Integer = 0
        Dim cmd As New SqlCommand("", CadSis.conn)
        cmd.CommandText = "Select count(*) from tb_fiscal_valor_area where exercicio=@exercicio"

        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        resultado = cmd.ExecuteScalar

        CadSis.conn.Close()
        Return resultado
    End Function
End Class
