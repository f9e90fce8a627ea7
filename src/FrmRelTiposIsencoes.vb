Public Class FrmRelTiposIsencoes

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The code range is optional but all-or-nothing. Both boxes empty lists every code, and
        ' only one filled is refused. Val compares the codes as numbers, so 9 to 10 passes where a
        ' text comparison would fail, and equal codes also pass.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If
            If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If
        End If

        Dim report As New Stimulsoft.Report.StiReport
        report.Load(wk_caminho_rel + "\rel_tipos_isencoes.mrt")
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))


        report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' The template receives 1 for name order and 0 otherwise. RaCodigo starts checked, so 0 is
        ' the default.
        If RaNome.Checked = True Then
            report("ordenacao") = "1"
        Else
            report("ordenacao") = "0"
        End If

        ' After the checks above, the boxes are either both filled or both empty. With no range,
        ' the filter on DataBand1 is switched off so the band shows every row.
        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            report("Codigo_Inicial") = TxtCodigoIni.Text
            report("Codigo_Final") = TxtCodigoFin.Text
        Else
            Dim db1 As Stimulsoft.Report.Components.StiDataBand
            db1 = report.GetComponentByName("DataBand1")
            db1.FilterOn = False
        End If

        ' The variables and the filter flag are set before Compile so the compiled report uses
        ' them.
        report.Compile()
        report.Show()

    End Sub
    ''' <summary>
    ''' This is the same digit filter as TxtCodigoFin_KeyPress: a zero from SoNumeros makes Handled
    ''' drop the key.
    ''' </summary>
    Private Sub TxtCodigoIni_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim teclas As Short
        teclas = Asc(e.KeyChar)
        teclas = ValidaTextBox.SoNumeros(teclas)
        If teclas = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodigoFin_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim teclas As Short
        teclas = Asc(e.KeyChar)
        teclas = ValidaTextBox.SoNumeros(teclas)
        If teclas = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
