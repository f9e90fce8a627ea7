' Screen for exporting a daily summary for one credit date, and for reversing that export. The
' calendar and the text box share one date, and either can set it. The listDatas field holds the
' year's exported, unreversed credit dates, which the calendar greys out along with weekends. That
' list is reloaded when the form loads, when the calendar moves to another year, and after each
' successful export or reversal, so the calendar matches the table.
Imports System.Globalization
Imports DevExpress.XtraEditors

Public Class FrmResumoExportacao

    Dim listDatas As List(Of Date)
    Dim anoAtual As Integer

    Protected objResumoExportacao As New dbRelResumo

    ''' <summary>
    ''' Export runs only when all checks pass in order: a date is given, a closed movement exists,
    ''' the date is not after the closing date, and the date is not already exported.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim retorno As String = ""

        If TxtDataCredito.Text = "" Then
            MsgBox("Data do Crédito Obrigatória!")
            Exit Sub
        End If

        ' WkEncerrado is read right after this call, so this call must run first.
        VerificaMovimento()

        If IsNothing(WkEncerrado) Then
            MsgBox("Favor Encerrar o Movimento!")
            Button1.Enabled = True
            Exit Sub
        End If


        If CDate(TxtDataCredito.Text) > WkEncerrado Then
            MsgBox("Data do Crédito Inválida, movimento não encerrado!")
            Button1.Enabled = True
            Exit Sub
        End If


        If objResumoExportacao.VerificaExportacaoResumo(CDate(TxtDataCredito.Text)) > 0 Then
            MsgBox("Operação Cancelada, movimento já exportado!")
            Exit Sub
        End If

        retorno = objResumoExportacao.GerarRelatorio("C", CDate(TxtDataCredito.Text), CDate(TxtDataCredito.Text), "", "", "S")

        ' A numeric return from GerarRelatorio is taken as success; any other text skips the
        ' refresh and shows nothing.
        If IsNumeric(retorno) Then
            alimentaListDatas(anoAtual)
            MsgBox("Exportação Concluída com Sucesso!")
        End If

    End Sub
    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged

        TxtDataCredito.Text = dtDataInicial.Text

    End Sub

    Private Sub TxtDataCredito_TextChanged(sender As Object, e As EventArgs) Handles TxtDataCredito.TextChanged

    End Sub

    ''' <summary>
    ''' SoNumeros returning 0 means the key is rejected. After 2 or 5 characters a slash is appended
    ''' before the typed character goes in, so typing 1,2,0 gives "12/0"; backspace (8) adds no
    ''' slash.
    ''' </summary>
    Private Sub TxtDataCredito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataCredito.KeyPress
        Dim NCaracter As Short

        NCaracter = Asc(e.KeyChar)
        NCaracter = SoNumeros(NCaracter)

        If NCaracter = 0 Then
            e.Handled = True
        End If

        If (Len(TxtDataCredito.Text) = 2 Or Len(TxtDataCredito.Text) = 5) And NCaracter <> 8 And NCaracter <> 0 Then
            TxtDataCredito.Text = TxtDataCredito.Text + "/"
            TxtDataCredito.SelectionStart = Len(TxtDataCredito.Text) + 1
        End If
    End Sub

    Private Sub TxtDataCredito_LostFocus(sender As Object, e As EventArgs) Handles TxtDataCredito.LostFocus
        ValidaData(TxtDataCredito, TxtDataCredito.Text)
    End Sub

    Private Sub FrmResumoExportacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        anoAtual = Calendario.DateTime.Date.Year
        alimentaListDatas(anoAtual)

    End Sub

    ''' <summary>
    ''' Replaces the list before querying, so if the query fails the exception is swallowed and the
    ''' calendar disables only weekends.
    ''' </summary>
    Public Sub alimentaListDatas(ano As Integer)

        listDatas = New List(Of Date)
        Try
            Dim sqlexp As New SqlClient.SqlDataAdapter("SELECT data_credito FROM tb_resumo_exportacao WHERE data_estorno IS NULL AND YEAR(data_credito) = " & ano, conn)
            Dim result As New DataSet
            sqlexp.Fill(result)
            For Each linha As DataRow In result.Tables(0).Rows
                listDatas.Add(linha("data_credito"))
            Next
        Catch ex As Exception

        End Try


    End Sub

    Private Sub Calendario_Click(sender As Object, e As EventArgs) Handles Calendario.Click

    End Sub

    Private Sub Calendario_DisableCalendarDate(sender As Object, e As DevExpress.XtraEditors.Calendar.DisableCalendarDateEventArgs) Handles Calendario.DisableCalendarDate
        ' Only the day grid is filtered; month and year views keep every cell enabled.
        If e.View <> DevExpress.XtraEditors.Controls.DateEditCalendarViewType.MonthInfo Then Return
        If e.Date.DayOfWeek = DayOfWeek.Saturday OrElse e.Date.DayOfWeek = DayOfWeek.Sunday Then
            e.IsDisabled = True
        End If

        If listDatas.Where(Function(x) x = e.Date).Count > 0 Then
            e.IsDisabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the 7th, 11th, 13th, 17th and 19th of today's month and year, whatever month the
    ''' calendar shows.
    ''' </summary>
    Public Function GetDisabledDates() As IEnumerable(Of Date)
        Dim holidays As New List(Of Date)
        holidays.Add(New Date(Date.Today.Year, Date.Today.Month, 7))
        holidays.Add(New Date(Date.Today.Year, Date.Today.Month, 11))
        holidays.Add(New Date(Date.Today.Year, Date.Today.Month, 13))
        holidays.Add(New Date(Date.Today.Year, Date.Today.Month, 17))
        holidays.Add(New Date(Date.Today.Year, Date.Today.Month, 19))
        Return holidays
    End Function

    Private Sub Calendario_DateTimeChanged(sender As Object, e As EventArgs) Handles Calendario.DateTimeChanged
        ' The query is rerun only on a year change, because listDatas already covers the whole
        ' year.
        If anoAtual <> Calendario.DateTime.Date.Year Then
            anoAtual = Calendario.DateTime.Date.Year
            alimentaListDatas(anoAtual)
        End If
        TxtDataCredito.Text = Calendario.DateTime.ToShortDateString
    End Sub

    ''' <summary>
    ''' Reversal needs an existing export and a nonzero VerificaEstornoResumo result. An empty
    ''' string from EstornoExportacao means success, and the box is then cleared.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        If TxtDataCredito.Text = "" Then
            MsgBox("Data do Crédito Obrigatória!")
            TxtDataCredito.Focus()
            Exit Sub
        End If

        If objResumoExportacao.VerificaExportacaoResumo(CDate(TxtDataCredito.Text)) = 0 Then
            MsgBox("Operação Cancelada, movimento não encontrado para estorno!")
            Exit Sub
        End If

        If objResumoExportacao.VerificaEstornoResumo(CDate(TxtDataCredito.Text)) = 0 Then
            MsgBox("Operação Cancelada, movimento já importado no setor contabil!")
            Exit Sub
        End If

        If objResumoExportacao.EstornoExportacao(CDate(TxtDataCredito.Text)) = "" Then
            alimentaListDatas(anoAtual)
            MsgBox("Operação Concluída com Sucesso!")
            TxtDataCredito.Text = ""
            Exit Sub
        Else
            MsgBox("Erro no estorno, Contate o suporte técnico!")
        End If

    End Sub
End Class
