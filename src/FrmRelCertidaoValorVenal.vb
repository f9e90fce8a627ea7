''' <summary>
''' Collects a tax year and a range of certificate numbers, then prints the multi-certificate
''' market-value report for that range. Each of the three text boxes drops any keystroke that
''' ValidaTextBox.SoNumeros maps to 0. On load the year box is filled from the shared WkExercicio,
''' and the two number boxes start empty. The button checks that all three boxes are filled and that
''' the numbers parse. It then loads the report template from wk_caminho_rel, binds it to the data
''' source at rel_caminho, passes the user and the filters, and compiles and shows the report.
''' </summary>
Public Class FrmRelCertidaoValorVenal
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim wk_key As Short = Asc(e.KeyChar)
        wk_key = ValidaTextBox.SoNumeros(wk_key)
        ' Setting Handled stops the rejected character from reaching the box. This filter does not
        ' run on pasted text, so the button still has to validate.
        If wk_key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCetidaoIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCetidaoIni.KeyPress
        Dim wk_key As Short = Asc(e.KeyChar)
        wk_key = ValidaTextBox.SoNumeros(wk_key)
        If wk_key = 0 Then e.Handled = True
    End Sub


    Private Sub TxtCertidaoFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCertidaoFin.KeyPress
        Dim wk_key As Short = Asc(e.KeyChar)
        wk_key = ValidaTextBox.SoNumeros(wk_key)
        If wk_key = 0 Then e.Handled = True
    End Sub

    Private Sub FrmRelCertidaoValorVenal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtExercicio.Text = ""
        TxtCetidaoIni.Text = ""
        TxtCertidaoFin.Text = ""
        TxtExercicio.Text = WkExercicio

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' This only checks that the boxes are not empty. Text such as "99999999999" passes here
        ' but fails TryParse below and shows the invalid-number message.
        If TxtExercicio.Text <> "" And TxtCetidaoIni.Text <> "" And TxtCertidaoFin.Text <> "" Then
            Dim certIni As Integer, certFin As Integer
            If Not Integer.TryParse(TxtCetidaoIni.Text, certIni) OrElse Not Integer.TryParse(TxtCertidaoFin.Text, certFin) Then
                MsgBox("Erro na Impressão, número de certidão inválido!")
                Exit Sub
            End If
            Dim report As New Stimulsoft.Report.StiReport

            report.Load(CadSis.wk_caminho_rel + "\rel_certidao_valorvenal_varios.mrt")
            ' The data sources stored in the template are cleared so that only "fonte_dados",
            ' built on rel_caminho, remains. The template's queries have to use that name.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
            report("certidaoini") = certIni
            report("certidaofin") = certFin
            ' Unlike the certificate numbers, the year is converted with CInt without a guard. A
            ' year that is not numeric or is too large raises an exception out of this handler.
            ' The typed year goes in wexercicio, and the session year WkExercicio goes separately
            ' in exercicio.
            report("wexercicio") = CInt(TxtExercicio.Text)
            report("exercicio") = WkExercicio
            report.Compile()
            report.Show()
        Else
            MsgBox("Erro na Impressão, Favor preencher todos os campos!")
        End If
    End Sub

End Class
