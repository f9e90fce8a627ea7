''' <summary>
''' Fills dtGrid by passing the contents of both text boxes to dbConsultaNossoNumero.AlimentaGrid
''' when Consultar is clicked, and filters the keys typed into TxtParam.
''' </summary>
Public Class FrmConsultaNossoNumero

    Protected objConsultaNossoNumero As New dbConsultaNossoNumero

    Private Sub btnConsultar_Click(sender As Object, e As EventArgs) Handles btnConsultar.Click

        ' The search runs if either box has text and is blocked only when both are empty.
        If TxtParam.Text = "" And TxtSicredi.Text = "" Then
            MsgBox("Nosso Número Obrigatório!")
            Exit Sub
        Else
            objConsultaNossoNumero.AlimentaGrid(dtGrid, TxtParam.Text, TxtSicredi.Text)
        End If

    End Sub

    Private Sub TxtParam_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParam.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' A zero result from SoNumeros marks the key as handled, so it is not typed into TxtParam.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged

    End Sub

    Private Sub FrmConsultaNossoNumero_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

    End Sub
End Class
