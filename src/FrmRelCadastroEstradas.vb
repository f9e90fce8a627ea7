Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Public Class FrmRelCadastroEstradas
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' A code range is optional, but once either box is filled both are required, and Val
        ' compares them as numbers, so "9" to "10" passes where a text comparison would not.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            ElseIf Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If
        End If


        Dim report = New StiReport()
        report.Load(CadSis.wk_caminho_rel & "\rel_cadastro_estrada.mrt")


        ' The template's own connections are cleared so that the "fonte_dados" source always
        ' points at CadSis.rel_caminho.
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))


        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        ' The template receives "1" to sort by name and "0" to sort by code, which is the default
        ' choice.
        If RaNome.Checked = True Then
            report("ordenacao") = "1"
        Else
            report("ordenacao") = "0"
        End If

        ' The checks above leave both boxes filled or both empty, and with no range DataBand1's
        ' filter is switched off so every road prints.
        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            report("Codigo_Inicial") = TxtCodigoIni.Text
            report("Codigo_Final") = TxtCodigoFin.Text
        Else
            Dim databand = CType(report.GetComponentByName("DataBand1"), StiDataBand)
            databand.FilterOn = False
        End If

        ' Compile the report.
        report.Compile()

        ' Show the report.
        report.Show()


    End Sub

    Private Sub TxtCodigoIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim KeyA As Short
        KeyA = Asc(e.KeyChar)
        ' A zero from ValidaTextBox.SoNumeros marks the key as rejected, and setting Handled drops
        ' it.
        KeyA = ValidaTextBox.SoNumeros(KeyA)
        If KeyA = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodigoFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim KeyA As Short
        KeyA = Asc(e.KeyChar)
        ' Same keystroke filter as the initial code box.
        KeyA = ValidaTextBox.SoNumeros(KeyA)
        If KeyA = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
