' Computes yearly ISS and fee charges for fiscal registrations and turns them into installment
' records. Calcular reads each active registration's revenue items and prices them from
' tb_itens_fiscal and the exercise bases. It then applies proportional and firm-specific
' adjustments and writes each charge to tb_calculo_isstx through Gravar. GerarFinanceiro or
' GerarFinanceiroOpcional later collect the registrations that have active calculation rows and
' skip any that already have main-level financial rows. GravaTributosSeq passes per-tributo
' installment values to objGeral.GravarFinanceiroSeq, and GravaFinan then sums
' tb_cadastro_financeiro_seq per installment and writes each total through
' objGeral.GravarFinanceiro. Most queries share the global conn, opening it only when it is closed
' and closing it after each command.
Imports System.Data.OleDb
Imports System.Data
Imports System.Data.SqlClient
Public Class dbCalculoIssTx
    ''' <summary>
    ''' Helper created by the constructor and never replaced. GravaTributosSeq and GravaFinan depend
    ''' on it for splitting installments, writing sequence rows, fetching nosso numero values and
    ''' writing the final financial rows.
    ''' </summary>
    Protected objGeral As dbGeral
    Public Sub New()
        ' Atribui valor a Objetos e outros
        objGeral = New dbGeral
    End Sub
    ''' <summary>
    ''' Counts the main-level rows (cddivida and cdsubdivida both 0) of one registration and year
    ''' whose pagamento is set. A result above zero means at least one installment or single-payment
    ''' row at that level has been paid.
    ''' </summary>
    Function VerificaPagamento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer)
        Dim qtd As Integer
        Dim ComandoX As New SqlCommand("", conn)
        ComandoX.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema AND ano=@ano and cddivida=0 and cdsubdivida=0 and not pagamento is null"
        ComandoX.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        ComandoX.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        ComandoX.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        ComandoX.Connection = conn
        ' The shared connection is opened only when closed, and it is closed right after the
        ' scalar read. Whatever state it had before, the next caller finds it closed.
        If conn.State = ConnectionState.Closed Then conn.Open()
        qtd = CInt(ComandoX.ExecuteScalar)
        conn.Close()
        Return qtd
    End Function
    ''' <summary>
    ''' Same count as VerificaPagamento but without the payment condition. GerarFinanceiro treats
    ''' zero as "no financial rows yet", so any main-level row, paid or unpaid, stops that
    ''' registration from being generated again.
    ''' </summary>
    Function VerificaFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer)
        Dim qtd As Integer
        Dim ComandoX As New SqlCommand("", conn)
        ComandoX.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema AND ano=@ano and cddivida=0 and cdsubdivida=0"
        ComandoX.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        ComandoX.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        ComandoX.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        ComandoX.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        qtd = CInt(ComandoX.ExecuteScalar)
        conn.Close()
        Return qtd
    End Function
    ''' <summary>
    ''' Soft delete: stamps data_exclusao with the server time and usuario_exclusao with
    ''' WkCodUsuario instead of removing rows. An empty Cadastro covers every registration of the
    ''' exercise and system. Only rows still active are matched, so a repeated call changes nothing
    ''' and keeps the first stamp. Every other query here filters on data_exclusao is null, so
    ''' stamped rows drop out of the grid, the generation step and VerificaCalculoIssTx.
    ''' </summary>
    Sub DeletaBaseIssTx(ByVal Exercicio As Integer, ByVal Cadastro As String, ByVal Sistema As Integer)
        Dim COMANDOX As New SqlCommand("", conn)
        If Cadastro = "" Then
            COMANDOX.CommandText = "update tb_calculo_isstx set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & " and sistema = " & Sistema & " and data_exclusao is null"
        Else
            COMANDOX.CommandText = "update tb_calculo_isstx set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & " and sistema = " & Sistema & " and cadastro = @cadastro and data_exclusao is null"
            ' The string is sent as a BigInt parameter, so it is converted when the command runs
            ' and must hold a whole number.
            COMANDOX.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
        End If
        COMANDOX.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        COMANDOX.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Removes unpaid rows of one registration and year at the given division level whose due date
    ''' falls after the closing date in WkEncerrado. The filters use only sistema, seqsistema, ano,
    ''' cddivida and cdsubdivida, so every month and installment at that level qualifies. Paid rows,
    ''' and rows due on or before the closing date, are left as they are.
    ''' </summary>
    Sub DeletaFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim COMANDOX As New SqlCommand("", conn)
        Dim COMANDOfinan As New SqlCommand("", conn)
        ' The sequence rows are deleted first by joining them to their parent financial rows on
        ' the full installment key. The join applies the same unpaid and due-date conditions to
        ' the parent. This must run before the second delete: once the parents are gone the join
        ' matches nothing and the sequence rows would stay behind.
        COMANDOX.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON (finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida) " & _
        " WHERE finan.sistema = @sistema AND finan.seqsistema=@seqsistema and finan.ano=@ano and finan.cddivida=@cddivida and finan.cdsubdivida=@cdsubdivida and finan.pagamento is null and finan.vencimento > @encerrado"
        COMANDOX.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        COMANDOX.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        COMANDOX.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        COMANDOX.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        COMANDOX.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        ' With no closing date, 01/01/1980 is the cutoff, so only rows due after that date are
        ' removed.
        If Not IsNothing(WkEncerrado) Then
            COMANDOX.Parameters.Add("@encerrado", SqlDbType.Date).Value = WkEncerrado
        Else
            COMANDOX.Parameters.Add("@encerrado", SqlDbType.Date).Value = CDate("01/01/1980")
        End If
        COMANDOX.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        COMANDOX.ExecuteNonQuery()
        conn.Close()
        ' A second command with its own parameter collection is built for the parent delete,
        ' because a SqlParameter cannot belong to two commands' collections at once.
        COMANDOX.Dispose()

        COMANDOfinan.CommandText = "DELETE from tb_cadastro_financeiro where  tb_cadastro_financeiro.sistema = @sistema AND tb_cadastro_financeiro.seqsistema=@seqsistema and tb_cadastro_financeiro.ano=@ano and tb_cadastro_financeiro.cddivida=@cddivida and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida and tb_cadastro_financeiro.pagamento is null and tb_cadastro_financeiro.vencimento > @encerrado"
        COMANDOfinan.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        COMANDOfinan.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        COMANDOfinan.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        COMANDOfinan.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        COMANDOfinan.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        If Not IsNothing(WkEncerrado) Then
            COMANDOfinan.Parameters.Add("@encerrado", SqlDbType.Date).Value = WkEncerrado
        Else
            COMANDOfinan.Parameters.Add("@encerrado", SqlDbType.Date).Value = CDate("01/01/1980")
        End If
        COMANDOfinan.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        COMANDOfinan.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Walks the rows of the form's grid. With the column layout AlimentaGrid sets, cell 0 is the
    ''' exercise, cell 1 the cadastro and cell 2 the sistema. The locals therefore hold other things
    ''' than their names say: wkcadastro gets the sistema, wkmes the cadastro and wkano the
    ''' exercise, which become DeletaFinanceiro's sistema, seqsistema and ano at division level 0/0.
    ''' The first exception stops the loop and returns "Erro", while rows already handled stay
    ''' deleted. Success returns "".
    ''' </summary>
    Function DeletaFinan()
        Dim ok As String
        Try
            ok = ""
            Dim w_conta As Double = 0
            Dim wkcadastro As Integer = 0
            Dim wkmes As Double = 0
            Dim wkano As Integer = 0
            Dim wkmesfinan As Integer = 0
            Dim wkparcela As Integer = 0
            Dim wkcddivida As Integer = 0
            Dim wkcdsubdivida As Integer = 0

            Dim WKValPisos1 As Decimal = Nothing
            Dim WKValPisos As Decimal = Nothing
            Dim WKValParcela As Decimal = Nothing


            Dim wkdivida As Double = 0
            For Each row As DataGridViewRow In frmCalculoIssTx.DtGrid.Rows
                wkcadastro = row.Cells(2).Value
                wkmes = row.Cells(1).Value
                wkano = row.Cells(0).Value
                wkcddivida = 0
                wkcdsubdivida = 0
                DeletaFinanceiro(wkcadastro, wkmes, wkano, wkmesfinan, wkparcela, wkcddivida, wkcdsubdivida)
                ' Lets the form repaint and handle input between rows of a long run.
                My.Application.DoEvents()
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the contributor code stored on the registration. The result is 0 when the column is
    ''' null, when no row exists (Rows(0) throws and the catch returns 0) or on any database error.
    ''' GravaTributosSeq passes this value on to GravaFinan.
    ''' </summary>
    Function BuscaContribuinteIss(ByVal cadastro As Double)
        Dim ret As Double = 0
        Try
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select contribuinte from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            D1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            D1.Fill(Ds)
            Dim row As DataRow = Ds.Tables(0).Rows(0)
            If Not IsDBNull(row("contribuinte")) Then
                ret = CDbl(row("contribuinte"))
            End If
            Return ret
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts distinct registrations that have main-level financial rows for the system and year.
    ''' When a cadastro is given the extra filter pins seqsistema, so the result can only be 0 or 1.
    ''' </summary>
    Function ContaGeracaoFinanceiro(ByVal sistema As Integer, ByVal ano As Integer, ByVal cadastro As String)
        Dim Com2 As New SqlCommand("", conn)
        Dim qtd As Integer
        Dim wk_sql As String = ""
        wk_sql = "Select count(distinct seqsistema) from tb_cadastro_financeiro where sistema = @sistema and ano=@ano and cddivida=0 and cdsubdivida=0"
        If cadastro <> "" Then
            wk_sql = wk_sql + " and seqsistema=@seqsistema"
        End If
        Com2.CommandText = wk_sql
        Com2.Parameters.Add("sistema", SqlDbType.Int).Value = sistema
        Com2.Parameters.Add("ano", SqlDbType.Int).Value = ano
        If cadastro <> "" Then
            Com2.Parameters.Add("seqsistema", SqlDbType.Int).Value = cadastro
        End If
        Com2.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        qtd = CInt(Com2.ExecuteScalar)
        conn.Close()
        Return qtd
    End Function
    ''' <summary>
    ''' Reads baseiss for the exercise. It returns 0.00 when there is no row or the value is null.
    ''' On a database error it shows the exception and returns 0. Calcular uses it as the base for
    ''' percentage items of system 3 when the item is not flagged for the floor base.
    ''' </summary>
    Function BuscaBaseIss(ByVal exercicio As Integer)
        Dim Base As Decimal = CDec("0.00")
        Try
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select baseiss from tb_basetab_fiscal where exercicio = @exercicio", conn)
            D1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            D1.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = Ds.Tables(0).Rows(0)
                If Not IsDBNull(row("baseiss")) Then
                    Base = CDec(row("baseiss"))
                End If
            End If
            Return Base
        Catch ex As Exception
            MsgBox(ex)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns a two-element ArrayList: index 0 is cod_tributo_iss and index 1 is
    ''' valor_fixo_tributo_iss. Each defaults to 0 when there is no row or the value is null.
    ''' Calcular uses index 0 as the tributo code of the publicity row and index 1 as its value, and
    ''' a value of 0 suppresses that row.
    ''' </summary>
    Function BuscaBaseFixoIss(ByVal exercicio As Integer)
        Dim Item_tributo As Integer = 0
        Dim VariavelFixoIss As Decimal = CDec("0.00")
        Dim ArrayFixoIss As New ArrayList
        Try
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select cod_tributo_iss,valor_fixo_tributo_iss from tb_basetab_fiscal where exercicio = @exercicio", conn)
            D1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            D1.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = Ds.Tables(0).Rows(0)
                If Not IsDBNull(row("cod_tributo_iss")) Then
                    Item_tributo = row("cod_tributo_iss")
                End If
                If Not IsDBNull(row("valor_fixo_tributo_iss")) Then
                    VariavelFixoIss = row("valor_fixo_tributo_iss")
                End If
            End If
            ArrayFixoIss.Add(Item_tributo)
            ArrayFixoIss.Add(VariavelFixoIss)
            Return ArrayFixoIss
        Catch ex As Exception
            MsgBox(ex)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Reads BaseTll for the exercise, with the same defaults and error handling as BuscaBaseIss.
    ''' Calcular uses it for non-floor percentage items outside system 3 and for tributo 7 under
    ''' firm code 101.
    ''' </summary>
    Function BuscaBaseTx(ByVal exercicio As Integer)
        Dim Base As Decimal = CDec("0.00")
        Try
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select BaseTll from tb_basetab_fiscal where exercicio = @exercicio", conn)
            D1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            D1.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then

                Dim row As DataRow = Ds.Tables(0).Rows(0)
                If Not IsDBNull(row("BaseTll")) Then
                    Base = CDec(row("BaseTll"))
                End If
            End If
            Return Base

        Catch ex As Exception
            MsgBox(ex)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' This is the first of four lookups on tb_itens_fiscal with the same key; Calcular calls all
    ''' four for each revenue item. When the item is not registered for the exercise, Rows(0) throws
    ''' and 0 comes back, so the charge is zero and Calcular skips it at the zero check. How valor
    ''' is read depends on tipo_cobranca: as a fixed amount, as a multiplier of WKUfm, or as a
    ''' percentage.
    ''' </summary>
    Function BuscaValorItensCobranca(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String)
        Dim Val As Decimal = 0
        Try
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select valor from tb_itens_fiscal where exercicio = @exercicio and sistema=@sistema and tributo=@tributo and item=@item", conn)
            D1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            D1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            D1.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            D1.SelectCommand.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
            D1.Fill(Ds)

            Dim row As DataRow = Ds.Tables(0).Rows(0)
            If Not IsDBNull(row("valor")) Then
                Val = CDec(row("valor"))
            End If
            Return Val

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Reads the floor base that replaces the exercise bases when the revenue item is flagged
    ''' calculo_piso. It returns 0 when the item is missing or the value is null, and that makes
    ''' Calcular warn.
    ''' </summary>
    Function BuscaValorPisoCobranca(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String)
        Dim Val As Decimal = 0
        Try
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select valor_piso from tb_itens_fiscal where exercicio = @exercicio and sistema=@sistema and tributo=@tributo and item=@item", conn)
            D1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            D1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            D1.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            D1.SelectCommand.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
            D1.Fill(Ds)

            Dim row As DataRow = Ds.Tables(0).Rows(0)
            If Not IsDBNull(row("valor_piso")) Then
                Val = CDec(row("valor_piso"))
            End If
            Return Val

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Reads the charging type that selects Calcular's formula: 1 uses the value as is, 2
    ''' multiplies it by WKUfm, and anything else, including the 0 returned for a missing item,
    ''' takes the percentage path.
    ''' </summary>
    Function BuscaTipoCobrancaItens(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String)
        Dim Val As Integer = 0
        Try
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select tipo_cobranca from tb_itens_fiscal where exercicio = @exercicio and sistema=@sistema and tributo=@tributo and item=@item", conn)
            D1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            D1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            D1.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            D1.SelectCommand.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
            D1.Fill(Ds)


            Dim row As DataRow = Ds.Tables(0).Rows(0)
            If Not IsDBNull(row("tipo_cobranca")) Then
                Val = CInt(row("tipo_cobranca"))
            End If
            Return Val
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Reads the description stored with each calculation row. When the lookup fails, the text "não
    ''' cadastrado" is stored instead.
    ''' </summary>
    Function BuscaDescricaoItensCobranca(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String)
        Dim Descricao As String = ""
        Try
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select descricao from tb_itens_fiscal where exercicio = @exercicio and sistema=@sistema and tributo=@tributo and item=@item", conn)
            D1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            D1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            D1.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            D1.SelectCommand.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
            D1.Fill(Ds)

            Dim row As DataRow = Ds.Tables(0).Rows(0)
            If Not IsDBNull(row("descricao")) Then
                Descricao = CStr(row("descricao"))
            End If
            Return Descricao
        Catch ex As Exception
            Return "não cadastrado"
        End Try
    End Function
    ''' <summary>
    ''' Reads vlr_expediente for the exercise and system, returning 0 when there is no row, the
    ''' value is null or an error occurs. This is a different column from vlr_expediente_finan,
    ''' which the generation methods add to tributo 99.
    ''' </summary>
    Function BuscaExpediente(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim VlrExpediente As Decimal = 0
        Try
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select vlr_expediente from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
            D1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            D1.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            D1.Fill(Ds)

            Dim row As DataRow = Ds.Tables(0).Rows(0)
            If Not IsDBNull(row("vlr_expediente")) Then
                VlrExpediente = CDec(row("vlr_expediente"))
            End If
            Return VlrExpediente
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Takes the due-date schedule from the first tb_vencimento row of the exercise and system. It
    ''' then generates installments for each registration that has active calculation rows (all of
    ''' them, or only cadastro) and no main-level financial rows yet. The return value is the result
    ''' of the last GravaTributosSeq call, or "" when nothing was generated. It can also be one of
    ''' the validation messages, or "Erro" followed by the exception text.
    ''' </summary>
    Function GerarFinanceiro(ByVal exercicio As Integer, ByVal cod_sistema As Integer, ByVal cadastro As String)
        Try
            Dim ok As String = ""
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select * from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
            D1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            D1.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            D1.Fill(Ds)
            Dim vecArray As String = ""
            Dim uniArray As String = ""
            Dim desconto_unica As Decimal = CDec("0.00")
            Dim parcela As Integer = 0
            Dim VencimentoArray As New ArrayList
            Dim VlrExpediente As Decimal = CDec("0.00")
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = Ds.Tables(0).Rows(0)
                ' qtd_parcela and desconto_unica are converted without a null check, so both must
                ' be filled in. A null makes the conversion throw, and the method returns "Erro"
                ' plus the message.
                parcela = CInt(row("qtd_parcela"))
                If Not IsDBNull(row("vencto_unica")) Then
                    uniArray = CStr(row("vencto_unica"))
                End If
                desconto_unica = CDec(row("desconto_unica"))
                If Not IsDBNull(row("vlr_expediente_finan")) Then
                    VlrExpediente = CDec(row("vlr_expediente_finan"))
                Else
                    VlrExpediente = CDec("0.00")
                End If

                ' Columns vencto1 to vencto12 are appended in order and nulls are skipped, so a
                ' gap moves later dates down. For example, if vencto2 is null and vencto3 is set,
                ' vencto3 becomes the date of installment 2. GravaTributosSeq reads the date of
                ' installment i at index i-1.
                If Not IsDBNull(row("vencto1")) Then
                    VencimentoArray.Add(row("vencto1"))
                End If
                If Not IsDBNull(row("vencto2")) Then
                    VencimentoArray.Add(row("vencto2"))
                End If
                If Not IsDBNull(row("vencto3")) Then
                    VencimentoArray.Add(row("vencto3"))
                End If
                If Not IsDBNull(row("vencto4")) Then
                    VencimentoArray.Add(row("vencto4"))
                End If
                If Not IsDBNull(row("vencto5")) Then
                    VencimentoArray.Add(row("vencto5"))
                End If
                If Not IsDBNull(row("vencto6")) Then
                    VencimentoArray.Add(row("vencto6"))
                End If
                If Not IsDBNull(row("vencto7")) Then
                    VencimentoArray.Add(row("vencto7"))
                End If
                If Not IsDBNull(row("vencto8")) Then
                    VencimentoArray.Add(row("vencto8"))
                End If
                If Not IsDBNull(row("vencto9")) Then
                    VencimentoArray.Add(row("vencto9"))
                End If
                If Not IsDBNull(row("vencto10")) Then
                    VencimentoArray.Add(row("vencto10"))
                End If
                If Not IsDBNull(row("vencto11")) Then
                    VencimentoArray.Add(row("vencto11"))
                End If
                If Not IsDBNull(row("vencto12")) Then
                    VencimentoArray.Add(row("vencto12"))
                End If
            Else
                MsgBox("Erro na geração do Financeiro, Favor cadastrar vencimento(s)!")
                Return "Erro"
            End If
            If VencimentoArray.Count = 0 Then
                Return "Vencimento Não Cadastrado!"
            End If
            ' The number of non-null dates must equal qtd_parcela. For example, qtd_parcela 3 with
            ' four dates returns the mismatch message before anything is written, which keeps
            ' GravaTributosSeq's index within range.
            If VencimentoArray.Count <> parcela Then
                Return "Vencimentos Não Conferem com a quantidade de Parcelas!"
            End If
            ' Only registrations with active (not soft-deleted) calculation rows are generated,
            ' one result row per exercise and cadastro.
            vecArray = "Select distinct exercicio,cadastro from tb_calculo_isstx where exercicio=@exerc and data_exclusao is null"
            If cadastro <> "" Then
                vecArray = vecArray & " and cadastro=@cadastro"
            End If
            vecArray = vecArray & " order by exercicio,cadastro"
            Dim existe As Integer = 0
            Dim ds19 As New DataSet
            Dim d19 As New SqlDataAdapter(vecArray, conn)
            d19.SelectCommand.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
            If cadastro <> "" Then
                d19.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            d19.Fill(ds19)
            For Each item19 As DataRow In ds19.Tables(0).Rows
                ' Registrations that already have main-level financial rows are skipped. A rerun
                ' therefore only fills in the registrations that are still missing.
                existe = VerificaFinanceiro(cod_sistema, item19("cadastro"), exercicio)
                If existe = 0 Then
                    ' ok is overwritten on each call, so an "Erro" from an earlier registration is
                    ' lost if a later one succeeds.
                    ok = GravaTributosSeq(exercicio, cod_sistema, item19("cadastro"), VencimentoArray, parcela, uniArray, VlrExpediente)
                End If
            Next
            Return ok
        Catch ex As Exception
            Return "Erro" + ex.Message
        End Try

    End Function
    ''' <summary>
    ''' Sums the active calculation values of one registration per tributo. For each tributo it
    ''' writes installment rows at division level 0/0 through objGeral.GravarFinanceiroSeq, taking
    ''' the year and month from each due date and numbering installments from 1. A single-payment
    ''' row uses installment 0. After all tributos, GravaFinan consolidates the sequence rows. Any
    ''' exception returns "Erro".
    ''' </summary>
    Function GravaTributosSeq(ByVal exercicio As Integer, ByVal Sistema As Integer, ByVal cadastro As Double, ByVal Vencimento As ArrayList, ByVal QtdParcela As Integer, ByVal Unica As String, ByVal VlrExpFinan As Decimal)
        Dim ok As String = ""
        Dim D2 As SqlDataAdapter
        Dim i As Integer = 0
        Dim WkTotVlrCelPar As Decimal = CDec("0.00")
        Dim contribuinte As Double = 0
        Dim WkTotVlrCel As Decimal = CDec("0.00")
        Dim WkDataUnica As Date
        ' The single-payment date is parsed once. When Unica is empty WkDataUnica keeps its
        ' default, and it is never used because the single-payment write is guarded by the same
        ' test.
        If Unica <> "" Then WkDataUnica = CDate(Unica)
        Try
            Dim Dt As New DataSet
            ' The query groups by tributo, so each result row carries one tributo's total for this
            ' registration, in tributo order.
            D2 = New SqlDataAdapter("Select exercicio,cadastro,sistema,tributo,sum(valor) as vvalor from tb_calculo_isstx where exercicio=" & exercicio & " and cadastro = " & cadastro & " and sistema = " & Sistema & " and data_exclusao is null group by exercicio,cadastro,sistema,tributo order by tributo", conn)
            D2.Fill(Dt)
            For Each item As DataRow In Dt.Tables(0).Rows
                i = 0
                WkTotVlrCelPar = CDec("0.00")
                ' With one installment, the whole total becomes installment 1 on the first due
                ' date.
                If QtdParcela = 1 Then
                    WkTotVlrCel = CDec(item("vvalor"))
                    ' Tributo 99 is the code Calcular gives the expediente row, and VlrExpFinan is
                    ' added to it here. For example, a total of 20 with VlrExpFinan 5 writes 25.
                    If item("tributo").ToString = "99" And VlrExpFinan <> CDec("0.00") Then
                        WkTotVlrCel = WkTotVlrCel + VlrExpFinan
                    End If
                    ok = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(Vencimento(0)), Month(Vencimento(0)), 1, 0, 0, CInt(item("tributo").ToString), WkTotVlrCel, Vencimento(0))
                Else
                    Dim AR1 As New ArrayList
                    Dim iq As Integer
                    Dim WKValPisos1 As Decimal = CDec("0.00")
                    Dim WKValPisos As Decimal = CDec("0.00")
                    ' The code takes element 0 of objGeral.ValorParcelas's result for installment
                    ' 1 and element 1 for every later installment. For tributo 99 the fee is added
                    ' to each installment. For example, AR1 = (10, 10) with a fee of 5 and three
                    ' installments writes 15, 15 and 15.
                    AR1 = objGeral.ValorParcelas(CDec(item("vvalor").ToString), QtdParcela, CDec("0.00"))
                    If item("tributo").ToString = "99" And VlrExpFinan <> CDec("0.00") Then
                        WKValPisos1 = AR1(0) + VlrExpFinan
                        WKValPisos = AR1(1) + VlrExpFinan
                    Else
                        WKValPisos1 = AR1(0)
                        WKValPisos = AR1(1)
                    End If

                    ' Installment iq is due on Vencimento(iq - 1). The count check in the callers
                    ' guarantees that index exists for every iq up to QtdParcela.
                    For iq = 1 To QtdParcela
                        If iq = 1 Then
                            ok = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(Vencimento(iq - 1)), Month(Vencimento(iq - 1)), iq, 0, 0, CInt(item("tributo").ToString), WKValPisos1, Vencimento(iq - 1))
                        Else
                            ok = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(Vencimento(iq - 1)), Month(Vencimento(iq - 1)), iq, 0, 0, CInt(item("tributo").ToString), WKValPisos, Vencimento(iq - 1))
                        End If
                        My.Application.DoEvents()
                    Next
                End If
                ' When a single-payment date exists, it writes an extra installment 0 that carries
                ' the full tributo total (plus VlrExpFinan for tributo 99), in addition to the
                ' regular installments.
                If Unica <> "" Then
                    WkTotVlrCel = CDec(item("vvalor"))
                    If item("tributo").ToString = "99" And VlrExpFinan <> CDec("0.00") Then
                        WkTotVlrCel = WkTotVlrCel + VlrExpFinan
                    End If
                    ok = objGeral.GravarFinanceiroSeq(Sistema, cadastro, Year(WkDataUnica), Month(WkDataUnica), 0, 0, 0, CInt(item("tributo").ToString), WkTotVlrCel, WkDataUnica)
                End If
            Next
            ' The contributor code is read only after every tributo has been written, and an
            ' "Erro" from GravaFinan replaces whatever ok held.
            contribuinte = BuscaContribuinteIss(cadastro)
            If GravaFinan(contribuinte, Sistema, cadastro, exercicio, 0, 0) = "Erro" Then Return "Erro"
            Return ok
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Reads the sequence rows of one registration and year at the given division level, grouped by
    ''' installment key and due date, so valor is summed across tributos. One row per group is
    ''' written through objGeral.GravarFinanceiro. For example, installment 1 with tributo 1 at 100
    ''' and tributo 99 at 15 becomes a single row of 115. The contributor arrives as Integer, so the
    ''' Double that GravaTributosSeq passes is converted on the call.
    ''' </summary>
    Function GravaFinan(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim ok As String = ""
            Dim DSfinan As New DataSet
            Dim DAfinan As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,sum(valor) as valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano=@ano and cddivida = @cddivida and cdsubdivida = @cdsubdivida group by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento", conn)
            DAfinan.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            DAfinan.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            DAfinan.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            DAfinan.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            DAfinan.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            DAfinan.Fill(DSfinan)
            Dim nosso_numero As Integer
            For Each row As DataRow In DSfinan.Tables(0).Rows
                ' A new number is fetched before each consolidated row, so each installment
                ' written here gets its own nosso numero.
                nosso_numero = objGeral.BuscaNossoNumero
                objGeral.GravarFinanceiro(contribuinte, sistema, seqsistema, row("ano").ToString, row("mes").ToString, row("parcela").ToString, cddivida, cdsubdivida, CDec(row("valor").ToString), CDate(row("vencimento").ToString), nosso_numero)
            Next
            Return ok
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Fills the contributor combo with the name as display text and the registration number as
    ''' value. The inner join lists only registrations whose contributor code matches a
    ''' tb_contribuinte row. Any error is swallowed and leaves the combo as it was.
    ''' </summary>
    Sub AlimentaCadastroIss()
        Try
            Dim Da5 As New SqlDataAdapter("select tb_cadastro_fiscal.cadastro as cad,contri.nome as nom from tb_cadastro_fiscal inner join tb_contribuinte as contri on tb_cadastro_fiscal.contribuinte = contri.codigo order by contri.nome", conn)
            Dim Ds5 As New DataSet
            Da5.Fill(Ds5)
            frmCalculoIssTx.CmbContribuinte.DataSource = Ds5.Tables(0).DefaultView
            frmCalculoIssTx.CmbContribuinte.DisplayMember = "nom"
            frmCalculoIssTx.CmbContribuinte.ValueMember = "cad"
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Resets the form to the current exercise, the first module, an empty registration field and a
    ''' combo whose SelectedValue is -1.
    ''' </summary>
    Sub Limpar()
        frmCalculoIssTx.TxtExercicio.Text = WkExercicio
        frmCalculoIssTx.CmbModulo.SelectedIndex = 0
        frmCalculoIssTx.TxtCadastro.Text = ""
        frmCalculoIssTx.CmbContribuinte.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Shows the active calculation rows for the exercise and system, optionally limited to one
    ''' registration, and sets column widths, headers and alignment by position. The SELECT column
    ''' order fixes positions 0 to 7, and DeletaFinan relies on cells 0, 1 and 2 holding exercise,
    ''' cadastro and sistema.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer, ByVal cadastro As String, ByVal sistema As Integer)
        Try
            Dim DS5 As New DataSet
            Dim textoSQL As String = "SELECT calculo.exercicio,calculo.cadastro,calculo.sistema,calculo.tributo,calculo.item,calculo.descricao_item,calculo.base,calculo.valor from tb_calculo_isstx as calculo where calculo.data_exclusao is null and calculo.exercicio=@exercicio and calculo.sistema=@sistema "
            If cadastro <> "" Then
                textoSQL = textoSQL + " and calculo.cadastro=@cadastro "
            End If
            textoSQL = textoSQL + "ORDER BY calculo.exercicio,calculo.cadastro"
            Dim cmd3 As New SqlCommand(textoSQL, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd3.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                cmd3.Parameters.Add("sistema", SqlDbType.Int).Value = sistema
                If cadastro <> "" Then
                    cmd3.Parameters.Add("cadastro", SqlDbType.BigInt).Value = cadastro
                End If
                Dim Da3 As New SqlDataAdapter(cmd3)
                ' Constraint checking is turned off so loading the rows into the DataSet cannot
                ' fail on key or uniqueness checks.
                DS5.EnforceConstraints = False
                Da3.Fill(DS5)
            Catch exc As OleDbException
                Throw New Exception("Erro BD : " & exc.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' The shared connection is closed and the command disposed whether or not the fill
                ' succeeded.
                conn.Close()
                cmd3.Dispose()
            End Try
            grid.DataSource = DS5
            ' DataTable.ToString returns the table's name, so the grid binds to the table the
            ' adapter just created.
            grid.DataMember = DS5.Tables(0).ToString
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
    ''' Runs the same soft delete as DeletaBaseIssTx: an empty Cadastro stamps every active row of
    ''' the exercise and system, otherwise only that registration's rows are stamped.
    ''' </summary>
    Sub DeletaBaseIss(ByVal Exercicio As Integer, ByVal Cadastro As String, ByVal Sistema As Integer)
        Dim COMANDOX As New SqlCommand("", conn)
        If Cadastro = "" Then
            COMANDOX.CommandText = "update tb_calculo_isstx set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & " and sistema = " & Sistema & " and data_exclusao is null"
        Else
            COMANDOX.CommandText = "update tb_calculo_isstx set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & "  and sistema = " & Sistema & " and cadastro = @cadastro and data_exclusao is null"
            COMANDOX.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
        End If
        COMANDOX.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        COMANDOX.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Counts active calculation rows for the exercise and system, optionally for one registration.
    ''' Calcular inserts without checking for existing rows, so this count is how a caller learns
    ''' whether a calculation already exists.
    ''' </summary>
    Function VerificaCalculoIssTx(ByVal exercicio As Integer, ByVal cadastro As String, ByVal sistema As Integer)
        Dim qtd As Integer
        Dim ComandoX As New SqlCommand("", conn)
        If cadastro = "" Then
            ComandoX.CommandText = "Select count(*) from tb_calculo_isstx where data_exclusao is null and exercicio = " & exercicio & " and sistema = " & sistema
        Else
            ComandoX.CommandText = "Select count(*) from tb_calculo_isstx where data_exclusao is null and exercicio = " & exercicio & " and cadastro = @cadastro and sistema = " & sistema
            ComandoX.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        End If

        ComandoX.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        qtd = CInt(ComandoX.ExecuteScalar)
        conn.Close()
        Return qtd

    End Function

    ''' <summary>
    ''' Core calculation. It loads the exercise parameters once, then walks the registrations that
    ''' are not cancelled and are inside the municipality, skipping those with a matching exemption.
    ''' For each revenue item of the requested system it computes a charge, adjusts it and inserts
    ''' it through Gravar. After the items it may add an expediente row (tributo 99) and a publicity
    ''' row. It returns "" on success and "Erro" on any exception.
    ''' </summary>
    Function Calcular(ByVal exercicio As Integer, ByVal cadastro As String, ByVal sistema As Integer, ByVal expediente As Decimal)
        Try
            Dim ok As String = ""
            Dim dsContribuinte As New DataSet
            Dim textoSQL As String = ""
            Dim WkCadastro As Double = 0
            Dim wkcod_sistema As Integer = 0
            Dim wkcod_tributo As Integer = 0
            Dim msgINFO As String = ""
            Dim Wk_Item As String = ""
            Dim BasePiso As Decimal = CDec("0.00")
            Dim wkValor As Decimal = CDec("0.00")
            Dim wk_Descricao_item As String = ""
            Dim WkTipoCobranca As Integer = 0
            Dim Wk_MesCalc As Integer = 0
            Dim wkItem_Tributo As Integer = 0
            Dim WkTaxaPubli As Decimal = CDec("0.00")
            Dim Tem_Taxa_Publicidade As String = ""
            Dim DatAbert As Date
            Dim BaseFixoIss As New ArrayList
            Dim Proporcional As Boolean = False
            ' These values depend only on the exercise, so they are read once and used for every
            ' registration.
            Dim calcProporcional As String = VerificaParametrosProporcional(exercicio)
            BaseFixoIss = BuscaBaseFixoIss(exercicio)
            wkItem_Tributo = BaseFixoIss(0)
            WkTaxaPubli = BaseFixoIss(1)
            Dim WKBaseISS As Decimal = CDec(BuscaBaseIss(exercicio))
            Dim wkBaseTll As Decimal = CDec(BuscaBaseTx(exercicio))
            Dim WkAreaCalculo As Decimal = CDec("0.00")
            Dim WkIsencao As Integer = 0
            Dim wkAreaPred As Decimal = CDec("0.00")
            Dim wkNrEmpregados As Integer = 0
            Dim wkSocios As Integer = 0
            ' A fora_municipio of null, 'N' or '' all count as inside the municipality; any other
            ' value excludes the registration.
            textoSQL = "Select * from tb_cadastro_fiscal where data_cancelamento is null and (fora_municipio is null or fora_municipio = 'N' or fora_municipio = '') "
            If cadastro <> "" Then
                textoSQL = textoSQL + " and cadastro=@cadastro"
            End If
            textoSQL = textoSQL + " order by cadastro"
            Dim dAdapterContribuinte = New SqlDataAdapter(textoSQL, conn)
            If cadastro <> "" Then
                dAdapterContribuinte.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            dAdapterContribuinte.Fill(dsContribuinte)
            For Each item1 As DataRow In dsContribuinte.Tables(0).Rows
                WkCadastro = CDbl(item1("cadastro").ToString)
                If Not IsDBNull(item1("codigo_isencao")) Then
                    WkIsencao = CInt(item1("codigo_isencao"))
                Else
                    WkIsencao = 0
                End If
                ' With no opening date, 01/01/1980 is used, so the proportional rules that compare
                ' the opening year with the exercise apply only when the exercise is 1980.
                If Not IsDBNull(item1("data_abertura")) Then
                    DatAbert = CDate(item1("data_abertura"))
                Else
                    DatAbert = CDate("01/01/1980")
                End If
                If Not IsDBNull(item1("area_predio")) Then
                    wkAreaPred = item1("area_predio")
                Else
                    wkAreaPred = 0
                End If
                If Not IsDBNull(item1("data_cancelamento")) Then
                    GoTo proximo
                End If
                '-----------------------------------------------------
                '             INCIO DA ROTINA DE ISENÇÃO
                '-----------------------------------------------------
                msgINFO = ""
                ' When the registration has an exemption code, the first character of the
                ' exemption text decides: '0', '1' or '2' skips the whole registration, and
                ' anything else, including an empty text, lets the calculation continue.
                If WkIsencao > 0 Then
                    msgINFO = BuscaIsencao(WkIsencao, sistema)
                    If Mid(msgINFO, 1, 1) = "1" Then
                        GoTo proximo
                    End If
                    If Mid(msgINFO, 1, 1) = "2" Then
                        GoTo proximo
                    End If
                    If Mid(msgINFO, 1, 1) = "0" Then
                        GoTo proximo
                    End If
                End If


                Dim Receitas As New DataSet
                ' Only revenue items of the requested system are read, in tributo order.
                Dim dAdapterReceita = New SqlDataAdapter("Select * from tb_cadastro_fiscal_receitas where cadastro=@cadastro and sistema=@sistema order by sistema,cod_tributo", conn)
                dAdapterReceita.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = WkCadastro
                dAdapterReceita.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                dAdapterReceita.Fill(Receitas)
                For Each row1 As DataRow In Receitas.Tables(0).Rows
                    Tem_Taxa_Publicidade = ""

                    '-----------------------------------------------------
                    '             FIM DA ROTINA DE ISENÇÃO
                    '-----------------------------------------------------
                    If Not IsDBNull(item1("regime")) Then
                        ' The regime check reads the registration, not the revenue item, so an MEI
                        ' registration leaves at its first revenue item. The jump skips every
                        ' item, the expediente row and the publicity row.
                        If (item1("regime") = "MEI") Then
                            GoTo proximo
                        End If
                    End If
                    'REGIME 
                    wkcod_sistema = CInt(row1("sistema").ToString)
                    wkcod_tributo = CInt(row1("cod_tributo").ToString)
                    Wk_Item = row1("item_atividade").ToString
                    ' A null calculo_piso means the item uses the exercise base; otherwise the
                    ' text is converted with CBool.
                    If IsDBNull(row1("calculo_piso")) Then
                        Proporcional = False
                    Else
                        Proporcional = CBool(row1("calculo_piso").ToString)
                    End If
                    wkValor = BuscaValorItensCobranca(exercicio, wkcod_sistema, wkcod_tributo, Wk_Item)
                    BasePiso = BuscaValorPisoCobranca(exercicio, wkcod_sistema, wkcod_tributo, Wk_Item)
                    wk_Descricao_item = BuscaDescricaoItensCobranca(exercicio, wkcod_sistema, wkcod_tributo, Wk_Item)
                    WkTipoCobranca = BuscaTipoCobrancaItens(exercicio, wkcod_sistema, wkcod_tributo, Wk_Item)
                    Dim RetCalculo As Decimal = CDec("0.00")
                    ' A missing floor base only triggers a warning. The calculation goes on with
                    ' 0, so a percentage item on the floor base comes to zero and is skipped at
                    ' the zero check.
                    If (Proporcional = True) And (BasePiso = CDec("0.00")) Then
                        MsgBox("Falta Cadastrar Valor Base do Piso Salarial para o item: " & Wk_Item & " tributo: " & CStr(wkcod_tributo))
                    End If

                    ' Type 1 keeps the value as the charge. Type 2 multiplies it by WKUfm and
                    ' rounds to 2 places, so 3 × 45.50 gives 136.50.
                    If WkTipoCobranca = 1 Then
                        RetCalculo = wkValor
                    Else
                        If WkTipoCobranca = 2 Then
                            RetCalculo = CDec(wkValor * WKUfm)
                            RetCalculo = Math.Round((RetCalculo), 2)
                        Else
                            ' Percentage path. For firm code 101, tributo 6 is base × value with
                            ' no division, and tributo 7 without the floor flag uses BaseTll.
                            ' Every other case divides by 100: a base of 2000 and a value of 2
                            ' give 40.
                            If wkcod_sistema = 3 Then
                                If WkCodFirma = 101 And wkcod_tributo = 6 Then 'ISS_RETIDO é 1% de ISS
                                    If Proporcional = True Then
                                        RetCalculo = BasePiso * wkValor   'Tributo 6 é o serviço Alvará
                                    Else
                                        RetCalculo = WKBaseISS * wkValor
                                    End If
                                ElseIf WkCodFirma = 101 And wkcod_tributo = 7 Then 'ISS_FIXO 1%
                                    If Proporcional = True Then
                                        RetCalculo = (BasePiso * wkValor) / 100
                                    Else
                                        RetCalculo = (wkBaseTll * wkValor) / 100
                                    End If
                                Else
                                    If Proporcional = True Then
                                        RetCalculo = (BasePiso * wkValor) / 100
                                    Else
                                        RetCalculo = (WKBaseISS * wkValor) / 100  'Tributo 1 é o serviço iss
                                    End If
                                End If
                            Else
                                If Proporcional = True Then
                                    RetCalculo = (BasePiso * wkValor) / 100
                                Else
                                    RetCalculo = (wkBaseTll * wkValor) / 100 'TODOS OS OUTROS O CALCULO COM A BaseTLL tabela de Taxas CADASTROS FISCAIS - PARAMETROS - BASE DE CALCULO
                                End If
                            End If
                        End If
                    End If
                    ' ************ Rotina para calcular mobil proporcional
                    If calcProporcional = "S" Then
                        ' The yearly charge is cut to the months from the opening month to
                        ' December. Opening in April gives 12 - (4 - 1) = 9 months, so 1200
                        ' becomes 1200 / 12 × 9 = 900.
                        If Year(DatAbert) = exercicio Then
                            Wk_MesCalc = Month(DatAbert)
                            Wk_MesCalc = Wk_MesCalc - 1
                            Wk_MesCalc = 12 - Wk_MesCalc
                            RetCalculo = (RetCalculo / 12) * (Wk_MesCalc)
                        End If
                    End If
                    '************ Rotina para calcular mobil proporcional fim
                    If WkCodFirma = 15 Or WkCodFirma = 62 Or WkCodFirma = 17 Then
                        If WKUfm <> CDec("0.00") Then
                            If WkCodFirma = 15 Or WkCodFirma = 17 Then ' MULTIPLICO AS UFMS
                                RetCalculo = RetCalculo * WKUfm
                            Else
                                RetCalculo = RetCalculo * WKUfm / 100
                            End If
                        End If
                    End If
                    ' For firm code 62 and system 4, the charge is replaced by the area-table
                    ' quantity for the building area times WKUfm, rounded to 2 places. If the
                    ' table is empty it warns, CalculoArea returns 0, and the item is skipped at
                    ' the zero check.
                    If WkCodFirma = 62 Then
                        If wkcod_sistema = 4 Then
                            If Area(exercicio) = 0 Then
                                MsgBox("Favor Cadastrar áreas (tb_fiscal_valor_area) para o exercício!")
                            End If
                            WkAreaCalculo = CalculoArea(exercicio, wkAreaPred)
                            RetCalculo = WkAreaCalculo * WKUfm
                            RetCalculo = Math.Round((RetCalculo), 2)
                        End If
                    End If
                    If WkCodFirma = 21 Then
                        If Not IsDBNull(item1("regime")) Then
                            ' ************ Rotina para calcular MEI proporcional a partir de Julho 
                            If Year(DatAbert) = exercicio And Month(DatAbert) > 6 Then
                                Wk_MesCalc = Month(DatAbert)
                                Wk_MesCalc = Wk_MesCalc - 1
                                Wk_MesCalc = 12 - Wk_MesCalc
                                RetCalculo = (RetCalculo / 12) * (Wk_MesCalc)
                            End If
                            ' ************ Rotina para calcular MEI proporcional a partir de Julho fim
                            If (item1("regime") = "ME") Or (item1("regime") = "EPP") Then
                                ' ME and EPP registrations opened in the exercise year get 20% off
                                ' tributo 7 of system 3, so 500 becomes 400.
                                If wkcod_sistema = 3 And wkcod_tributo = 7 And Year(DatAbert) = exercicio Then
                                    RetCalculo = RetCalculo - (RetCalculo * 20) / 100
                                Else
                                End If
                            End If
                        End If
                    End If
356:                If RetCalculo = CDec("0.00") Then GoTo proximoItem
                    ' For tributo 1 of system 3, a registration marked "Sim" for notaeletronica is
                    ' written only under the regimes FIXO ANUAL, AUTONOMO or SOCIEDADE SIMPLES.
                    ' Otherwise the item is skipped, and the publicity flag is not set for it.
                    If wkcod_sistema = 3 And wkcod_tributo = 1 And (item1("notaeletronica").ToString = "Sim") Then
                        If Not IsDBNull(item1("regime")) Then
                            If (item1("regime") = "FIXO ANUAL") Or (item1("regime") = "AUTONOMO") Or (item1("regime") = "SOCIEDADE SIMPLES") Then
                                If item1("regime") = "SOCIEDADE SIMPLES" Then
                                    ' For SOCIEDADE SIMPLES the charge is multiplied by the number
                                    ' of partners found in tb_socios under system 3. A count of 0,
                                    ' from no rows or an error, leaves it unchanged.
                                    wkSocios = BuscaSocios(3, WkCadastro)
                                    If wkSocios > 0 Then
                                        RetCalculo = RetCalculo * wkSocios
                                    End If
                                End If
                                Gravar(exercicio, WkCadastro, wkcod_sistema, wkcod_tributo, Wk_Item, wkValor, RetCalculo, wk_Descricao_item)
                            Else : GoTo proximoItem
                            End If
                        Else
                            GoTo proximoItem
                        End If
                    Else
                        If WkCodFirma = 62 Then
                            ' For firm code 62 the stored base is WKUfm instead of the item value.
                            Gravar(exercicio, WkCadastro, wkcod_sistema, wkcod_tributo, Wk_Item, WKUfm, RetCalculo, wk_Descricao_item)
                        Else
                            Gravar(exercicio, WkCadastro, wkcod_sistema, wkcod_tributo, Wk_Item, wkValor, RetCalculo, wk_Descricao_item)
                        End If
                    End If
                    ' The flag is reset at the top of every revenue item, so after the loop it is
                    ' "S" only if the last item was written.
                    Tem_Taxa_Publicidade = "S"
proximoItem:
888:
                Next
                'Rotina de Gravação De Expediente
                If expediente <> CDec("0.00") And Receitas.Tables(0).Rows.Count > 0 And Tem_Taxa_Publicidade = "S" Then
                    ' The expediente row uses tributo 99, the code GravaTributosSeq looks for when
                    ' it adds vlr_expediente_finan. It takes its system from the last revenue item
                    ' read and depends on the flag left by that item.
                    Gravar(exercicio, WkCadastro, wkcod_sistema, 99, "", CDec("0.00"), expediente, "Taxa de Expediente")
                End If
                'Rotina de Gravação de Taxa de Publicidade
                If Not IsDBNull(item1("regime")) Then
                    If (item1("regime") <> "AUTONOMO" And item1("regime") <> "MEI" And (WkTaxaPubli > CDec("0.00"))) Then
                        ' The publicity row is written under the requested system with the code
                        ' from BuscaBaseFixoIss, whenever the regime is set, is neither AUTONOMO
                        ' nor MEI, and the fixed value is positive. This holds even when the
                        ' registration had no revenue items or none produced a value.
                        Gravar(exercicio, WkCadastro, sistema, wkItem_Tributo, "", CDec("0.00"), WkTaxaPubli, "Taxa de Publicidade")
                    End If
                End If
                'Fim da rotina de gravação de Taxa de Publicidade

                dAdapterReceita = Nothing
                Receitas = Nothing

' Every skip for a registration lands here, and DoEvents runs once per registration to keep the
' form responsive.
proximo:
999:            My.Application.DoEvents()
            Next


            Return ok
        Catch ex As Exception
            ' An exception ends the whole run, so later registrations are not calculated. Rows
            ' already inserted by Gravar stay, because each insert commits on its own connection.
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Counts the partner rows of the registration in the given system, returning 0 on any error.
    ''' </summary>
    Function BuscaSocios(ByVal sistema As Integer, ByVal cadastro As Double)
        Try
            Dim ComandoX As New SqlCommand("", conn)
            ComandoX.CommandText = "Select count(*) from tb_socios where sistema = " & sistema & " and cadastro = " & cadastro
            ComandoX.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtdSocios As Integer = CInt(ComandoX.ExecuteScalar)
            conn.Close()
            Return qtdSocios

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns "S" when any parameter row of the exercise has calc_mobil_propor = 'S', and "N"
    ''' otherwise or on error. Calcular applies the opening-month reduction only for "S".
    ''' </summary>
    Function VerificaParametrosProporcional(ByVal exercicio As Integer)
        Try
            Dim ComandoX As New SqlCommand("", conn)
            ComandoX.CommandText = "Select count(*) from tb_parametros where exercicio = " & exercicio & " and calc_mobil_propor = 'S'"
            ComandoX.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtdDias As Integer = CInt(ComandoX.ExecuteScalar)
            conn.Close()
            If qtdDias > 0 Then
                Return "S"
            Else
                Return "N"
            End If
        Catch ex As Exception
            Return "N"
        End Try
    End Function
    ''' <summary>
    ''' Returns the observacao text of the exemption type for the code and system, or "" when it is
    ''' null. When no row exists it shows a message and returns "". On an error it returns 0, which
    ''' Calcular's Mid turns into "0", so that registration is skipped.
    ''' </summary>
    Function BuscaIsencao(ByVal codigo_isencao As Integer, ByVal cod_sistema As Integer)
        Dim Desc As String = ""
        Try
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select * from tb_tipoisencao where codigo = @codigo and codigo_sistema=@cod_sistema", conn)
            D1.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo_isencao
            D1.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            D1.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = Ds.Tables(0).Rows(0)
                If Not IsDBNull(row("observacao")) Then
                    Desc = CStr(row("observacao"))
                End If
            Else
                MsgBox("Favor Tipo de Isenção: " & codigo_isencao & " não encontrado para o sistema: " & cod_sistema)
            End If
            Return Desc

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Inserts one calculation row stamped with the current time and WkCodUsuario. It uses its own
    ''' connection built from StringConexao, separate from the shared conn, and closes it in
    ''' Finally. An insert error propagates to Calcular, whose catch ends the run.
    ''' </summary>
    Sub Gravar(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String, ByVal base As Decimal, ByVal valor As Decimal, ByVal descricao_item As String)
        Dim Conection As SqlConnection
        Dim COMANDO As SqlCommand
        Conection = New SqlClient.SqlConnection(StringConexao)
        'OK GRAVANDO TRIBUTOS FIXOS adicionado data e Usuario
        COMANDO = New SqlCommand("", Conection)
        COMANDO.CommandText = "INSERT INTO tb_calculo_isstx(exercicio,cadastro,sistema,tributo,item,base,valor,descricao_item,usuario,data) VALUES (@exercicio,@cadastro,@sistema,@tributo,@item,@base,@valor,@descricao_item,@usuario,@data)"
        COMANDO.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        COMANDO.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        COMANDO.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        COMANDO.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        COMANDO.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
        COMANDO.Parameters.Add("@base", SqlDbType.Decimal).Value = base
        COMANDO.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        COMANDO.Parameters.Add("@descricao_item", SqlDbType.VarChar).Value = descricao_item
        COMANDO.Parameters.Add("@data", SqlDbType.DateTime).Value = Now()
        COMANDO.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        Conection.Open()
        Try
            COMANDO.ExecuteNonQuery()
        Finally
            Conection.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Same flow as GerarFinanceiro, except that the number of installments and the due dates come
    ''' from the form's controls. From tb_vencimento only vlr_expediente_finan is used, and Rows(0)
    ''' throws when no row exists, returning "Erro".
    ''' </summary>
    Function GerarFinanceiroOpcional(ByVal exercicio As Integer, ByVal cod_sistema As Integer, ByVal cadastro As String)
        Try
            Dim ok As String = ""
            Dim Ds As New DataSet
            Dim D1 As New SqlDataAdapter("Select * from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
            D1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            D1.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            D1.Fill(Ds)
            Dim row As DataRow = Ds.Tables(0).Rows(0)
            Dim vecArray As String = ""
            Dim uniArray As String = ""
            Dim desconto_unica As Decimal = CDec("0.00")
            Dim parcela As Integer = 0
            Dim VencimentoArray As New ArrayList
            Dim VlrExpediente As Decimal = CDec("0.00")
            ' The installment count comes from the numeric control and must match the number of
            ' filled due-date boxes.
            parcela = CInt(frmCalculoIssTx.TxtQtdParcela.Value)
            If Not IsDBNull(row("vlr_expediente_finan")) Then
                VlrExpediente = CDec(row("vlr_expediente_finan"))
            Else
                VlrExpediente = CDec("0.00")
            End If

            ' Non-blank boxes are appended in order, so a blank box moves later dates down. The
            ' dates stay as text, and GravaTributosSeq applies Year and Month to them, which
            ' convert the text under the current culture.
            If frmCalculoIssTx.TxtVencimento1.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento1.Text)
            End If
            If frmCalculoIssTx.TxtVencimento2.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento2.Text)
            End If
            If frmCalculoIssTx.TxtVencimento3.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento3.Text)
            End If
            If frmCalculoIssTx.TxtVencimento4.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento4.Text)
            End If
            If frmCalculoIssTx.TxtVencimento5.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento5.Text)
            End If
            If frmCalculoIssTx.TxtVencimento6.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento6.Text)
            End If
            If frmCalculoIssTx.TxtVencimento7.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento7.Text)
            End If
            If frmCalculoIssTx.TxtVencimento8.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento8.Text)
            End If
            If frmCalculoIssTx.TxtVencimento9.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento9.Text)
            End If
            If frmCalculoIssTx.TxtVencimento10.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento10.Text)
            End If
            If frmCalculoIssTx.TxtVencimento11.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento11.Text)
            End If
            If frmCalculoIssTx.TxtVencimento12.Text <> "" Then
                VencimentoArray.Add(frmCalculoIssTx.TxtVencimento12.Text)

            End If
            If VencimentoArray.Count = 0 Then
                Return "Vencimento Não Cadastrado!"
            End If
            If VencimentoArray.Count <> parcela Then
                Return "Vencimentos Não Conferem com a quantidade de Parcelas!"
            End If

            vecArray = "Select distinct exercicio,cadastro from tb_calculo_isstx where exercicio=@exerc and data_exclusao is null"
            If cadastro <> "" Then
                vecArray = vecArray & " and cadastro=@cadastro"
            End If
            vecArray = vecArray & " order by exercicio,cadastro"
            Dim existe As Integer = 0
            Dim ds19 As New DataSet
            Dim d19 As New SqlDataAdapter(vecArray, conn)
            d19.SelectCommand.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
            If cadastro <> "" Then
                d19.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            d19.Fill(ds19)
            For Each item19 As DataRow In ds19.Tables(0).Rows
                existe = VerificaFinanceiro(cod_sistema, item19("cadastro"), exercicio)
                If existe = 0 Then
                    ' uniArray stays empty on this path, so no single-payment installment 0 is
                    ' written.
                    ok = GravaTributosSeq(exercicio, cod_sistema, item19("cadastro"), VencimentoArray, parcela, uniArray, VlrExpediente)
                End If
            Next
            Return ok
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Adds up quantidade over the rows of the exercise's area table until it reaches the first row
    ''' whose medidafin is at least the area; that row is included. For example, with rows returned
    ''' as (50, 2), (100, 3), (200, 4), an area of 80 gives 2 + 3 = 5. An area above every medidafin
    ''' sums all rows. The result follows the order in which the rows come back, and any error
    ''' returns 0.
    ''' </summary>
    Function CalculoArea(ByVal exercicio As Integer, ByVal area As Decimal)
        Try
            Dim Vetsoma As Integer = 0
            Dim Soma As Decimal = CDec("0.00")
            Dim DSmeses As New DataSet
            Dim DAmeses As New SqlDataAdapter("Select * from tb_fiscal_valor_area where exercicio=@exercicio", conn)
            DAmeses.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            DAmeses.Fill(DSmeses)
            For Each row As DataRow In DSmeses.Tables(0).Rows
                If area <= row("medidafin") Then
                    Soma = Soma + row("quantidade")
                    Exit For
                End If
                Soma = Soma + row("quantidade")
            Next
            Return Soma

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts the area-table rows of the exercise. Calcular only warns on zero and then lets
    ''' CalculoArea return 0.
    ''' </summary>
    Function Area(ByVal exercicio As Integer)
        Dim qtd As Integer = 0
        Dim ComandoX As New SqlCommand("", conn)
        ComandoX.CommandText = "Select count(*) from tb_fiscal_valor_area where exercicio=@exercicio"
        ComandoX.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        ComandoX.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        qtd = CInt(ComandoX.ExecuteScalar)
        conn.Close()
        Return qtd

    End Function
End Class
