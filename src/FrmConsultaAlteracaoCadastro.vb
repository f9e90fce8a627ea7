''' <summary>
''' Serviços WEB > Consultar Alteração de Cadastro: the changes of one business register, each the
''' register as it stood when it was changed, with the user and the date (dbConsultaAlteracaoCadastro).
''' A ticked date bounds the period on that side.
''' </summary>
Public Class FrmConsultaAlteracaoCadastro
    Protected objConsultaAlteracaoCadastro As New dbConsultaAlteracaoCadastro

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If Not IsNumeric(TxtCadastro.Text) Then
            MsgBox("Cadastro Obrigatório!")
            TxtCadastro.Focus()
            Exit Sub
        End If

        Dim de, ate As Date?
        If TxtDataIni.Checked Then de = TxtDataIni.Value
        If TxtDataFin.Checked Then ate = TxtDataFin.Value
        If objConsultaAlteracaoCadastro.AlimentaGrid(GridConsulta, GridView1, CDbl(TxtCadastro.Text), de, ate) = 0 Then
            MsgBox("Nenhuma alteração encontrada para o cadastro!")
        End If
    End Sub
End Class
