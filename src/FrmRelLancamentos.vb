Imports MySql.Data.MySqlClient.MySqlConnection
Imports MySql.Data.MySqlClient.MySqlCommand
Imports Stimulsoft.Report

''' <summary>
''' Prints the report of debts entered for a fiscal year within a date range. The print button
''' validates the year and both dates, then loads the report template, points it at the shared data
''' source and passes the year, dates and user. The report is then compiled and shown. The date
''' boxes are typed by hand, with slashes inserted as the user types and a check when the box loses
''' focus, or filled from the small pickers beside them.
''' </summary>
Public Class FrmRelLancamentos

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim Arquivo As String
        Dim Report As StiReport
        Dim DBand As Stimulsoft.Report.Components.StiDataBand
        Dim gh As Stimulsoft.Report.Components.StiGroupHeaderBand
        Dim gf As Stimulsoft.Report.Components.StiGroupFooterBand

        If TxtLancamento.Text = "" Then
            MsgBox("Exercício de Lançamento Obrigatório!")
            TxtLancamento.Focus()
            Exit Sub
        End If

        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            Exit Sub
        End If

        ' Only the start date is checked against WkLiberado, so an end date past that limit is
        ' still accepted.
        If CDate(TxtDataIni.Text) > WkLiberado Then
            MsgBox("Erro - Chave de acesso vencida!")
            Exit Sub
        End If

        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Exit Sub
        End If


        Arquivo = wk_caminho_rel & "\rel_lancados.mrt"


        Report = New StiReport
        Report.Load(Arquivo)

        ' Replaces whatever connection the template was saved with by one named "fonte_dados"
        ' built from rel_caminho, so the report reads from this installation's database.
        Report.Dictionary.Databases.Clear()
        Report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        ' Values go in as the raw typed text, not as parsed dates, so the template receives the
        ' dd/mm/yyyy strings exactly as entered.
        Report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        Report.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        Report.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text
        Report.Dictionary.Variables("wanovar").Value = TxtLancamento.Text

        ' When the grouping box is checked, DataBand1, GroupHeaderBand3 and GroupFooterBand1 are
        ' disabled; when it is unchecked they stay as the template defines them. FilterOn is
        ' switched off in both cases.
        DBand = Report.GetComponentByName("DataBand1")
        DBand.FilterOn = False
        If ChAgrupar.Checked Then
            DBand.Enabled = False
        End If

        gh = Report.GetComponentByName("GroupHeaderBand3")
        If ChAgrupar.Checked Then
            gh.Enabled = False
        End If

        gf = Report.GetComponentByName("GroupFooterBand1")
        If ChAgrupar.Checked Then
            gf.Enabled = False
        End If

        ' The same three values are set a second time, under the names dataini, datafin and wano.
        Report("dataini") = TxtDataIni.Text
        Report("datafin") = TxtDataFin.Text
        Report("wano") = TxtLancamento.Text

        Report.Compile()
        Report.Show()


    End Sub

    ''' <summary>
    ''' A zero result from SoNumeros marks the key as handled, so the character never reaches the
    ''' box.
    ''' </summary>
    Private Sub TxtLancamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLancamento.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDataIni_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)

        If Tecla = 0 Then
            e.Handled = True
        End If

        ' KeyPress runs before the character is added, so the length is the text before this key.
        ' With "12" in the box, pressing 0 appends "/" first and gives "12/0". Code 8 (backspace)
        ' skips the slash so deleting is not blocked.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And Tecla <> 8 And Tecla <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub


    Private Sub TxtDataFin_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)

        If Tecla = 0 Then
            e.Handled = True
        End If

        ' Same slash insertion as the start date, at lengths 2 and 5.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And Tecla <> 8 And Tecla <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As System.EventArgs) Handles TxtDataIni.LostFocus
        ' Runs whenever the box loses focus, including when the print button is clicked.
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As System.EventArgs) Handles TxtDataFin.LostFocus
        ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtDataInicial.ValueChanged
        ' Copies the picker's short-format text into the box, which replaces anything typed there.
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub
End Class
