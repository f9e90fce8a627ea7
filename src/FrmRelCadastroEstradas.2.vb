''' <summary>
''' Loads a Stimulsoft report template, binds it to a single SQL source, passes the user, an
''' ordering flag and an optional code range, then compiles and shows it; both range boxes drop any
''' keystroke the digit filter rejects.
''' </summary>
Public Class FrmRelCadastroEstradas

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' The range is optional: it is validated only when either box has text, so leaving both
        ' empty skips the checks.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then

            ' A half-filled range is rejected, and Val compares numerically, so "9" to "10"
            ' passes.
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            ElseIf Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If

        End If

        Dim relatorio As New Stimulsoft.Report.StiReport
        relatorio.Load(wk_caminho_rel & "\rel_cadastro_estrada.mrt")
        ' Clearing first leaves fonte_dados as the report's only database.
        relatorio.Dictionary.Databases.Clear()

        relatorio.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        relatorio.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario

        If RaNome.Checked = True Then
            relatorio("ordenacao") = "1"
        Else
            relatorio("ordenacao") = "0"
        End If

        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            relatorio("Codigo_Inicial") = TxtCodigoIni.Text
            relatorio("Codigo_Final") = TxtCodigoFin.Text
        Else
            Dim databand1 As Stimulsoft.Report.Components.StiDataBand = relatorio.GetComponentByName("DataBand1")
            ' With no range, the band's filter is switched off instead of setting the code
            ' variables.
            databand1.FilterOn = False
        End If

        relatorio.Compile()
        relatorio.Show()
    End Sub

    Private Sub TxtCodigoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        tecla = Arrecadacao.ValidaTextBox.SoNumeros(tecla)

        ' SoNumeros returns 0 for a rejected key, and marking the event handled discards that
        ' character.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodigoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        tecla = Arrecadacao.ValidaTextBox.SoNumeros(tecla)

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
