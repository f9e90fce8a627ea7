Imports Stimulsoft.Report
''' <summary>
''' Screen that checks the typed date range and opens the settlements-by-tax report, with each date
''' entered by typing or picked from a narrow calendar drop-down beside its box.
''' </summary>
Public Class FrmRelBaixasFinanTributos
    ''' <summary>
    ''' Both boxes must be filled, the start date must not be later than WkLiberado, and the end
    ''' date must not be before the start date; only then is the report built and shown.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            Exit Sub
        End If

        If CDate(TxtDataIni.Text) > WkLiberado Then
            MsgBox("Erro - Chave de acesso vencida!")
        Else
            If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
                MsgBox("Erro - Data Final menor que data Inicial!")
            Else

                Dim StiRelatorio As StiReport
                StiRelatorio = New StiReport

                ' Clearing the template's saved connections leaves the report with only the
                ' fonte_dados connection added next, built from rel_caminho.
                StiRelatorio.Load(wk_caminho_rel & "\" & "rel_baixas_financeiro_tributos.mrt")
                StiRelatorio.Dictionary.Databases.Clear()


                StiRelatorio.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                ' User code and name are joined with a dash, so code 7 and user ANA give "7-ANA".
                StiRelatorio.Dictionary.Variables.Item("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario
                StiRelatorio.Dictionary.Variables.Item("wdataini").Value = TxtDataIni.Text
                StiRelatorio.Dictionary.Variables.Item("wdatafin").Value = TxtDataFin.Text


                ' tipo 1 filters by payment date and 2 by credit date; RaPagamento starts checked,
                ' so 1 is sent unless the user picks credit.
                If RaPagamento.Checked Then
                    StiRelatorio.Item("tipo") = 1
                Else
                    StiRelatorio.Item("tipo") = 2
                End If
                ' The dates go in as the typed text, both as dictionary variables and as report
                ' items.
                StiRelatorio.Item("dataini") = TxtDataIni.Text
                StiRelatorio.Item("datafin") = TxtDataFin.Text
                ' Compile runs after every value is set and before Show.
                StiRelatorio.Compile()
                StiRelatorio.Show()
            End If
        End If
    End Sub
    Private Sub TxtDataIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataIni.TextChanged
    End Sub

    ''' <summary>
    ''' A key that SoNumeros maps to 0 is suppressed. At lengths 2 and 5, any key except 8 first
    ''' appends a slash, so typing 1, 5, 0 gives "15/0".
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim key As Int16 = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If

        If Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5 Then
            If Not (key = 8) And Not (key = 0) Then
                TxtDataIni.Text = TxtDataIni.Text & "/"
                TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
            End If
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataFin.TextChanged
    End Sub

    ''' <summary>
    ''' Same typing rules as the start-date box.
    ''' </summary>
    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim key As Int16 = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If

        If Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5 Then
            If Not (key = 8) And Not (key = 0) Then
                TxtDataFin.Text = TxtDataFin.Text & "/"
                TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
            End If
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    ''' <summary>
    ''' The picker's short-format text replaces the box contents, so a calendar pick fills the
    ''' field.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub
End Class
