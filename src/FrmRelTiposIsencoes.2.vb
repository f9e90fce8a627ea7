' Builds the rel_tipos_isencoes report, optionally limited to a code range and sorted by the
' selected radio option, then compiles and shows it. Both code boxes share the same numeric-only
' keystroke filter.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

Public Class FrmRelTiposIsencoes

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The range is optional, but if either code is typed both are required. Val compares the
        ' codes as numbers, so 10 to 9 is rejected while 9 to 10 passes.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            Else
                If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                    MsgBox("Código Inicial deve ser menor que o Código Final!")
                    Exit Sub
                End If
            End If
        End If

        Dim report As New StiReport()

        report.Load(CadSis.wk_caminho_rel + "\" + "rel_tipos_isencoes.mrt")
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        ' The template reads ordenacao as "1" when RaNome is checked and as "0" otherwise.
        If RaNome.Checked Then
            report("ordenacao") = "1"
        Else
            report("ordenacao") = "0"
        End If

        ' Once the checks above pass, the two boxes are either both filled or both empty, so this
        ' test separates ranged runs from full runs.
        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            report("Codigo_Inicial") = TxtCodigoIni.Text
            report("Codigo_Final") = TxtCodigoFin.Text
        Else
            ' With no range typed, DataBand1's filter is turned off so every row is printed. The
            ' name must match a band in the template.
            Dim band1 As StiDataBand
            band1 = CType(report.GetComponentByName("DataBand1"), StiDataBand)
            band1.FilterOn = False
        End If

        report.Compile()
        report.Show()

    End Sub

    Private Sub TxtCodigoIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)
        i = Arrecadacao.ValidaTextBox.SoNumeros(i)
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The same numeric-only filter as TxtCodigoIni keeps both range limits comparable by Val.
    ''' </summary>
    Private Sub TxtCodigoFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)
        i = Arrecadacao.ValidaTextBox.SoNumeros(i)
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
