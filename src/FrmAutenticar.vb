''' <summary>
''' Windows form that looks up a numeric authentication code and reprints its authentication. The
''' code box accepts only keys that ValidaTextBox.SoNumeros lets through, and a non-empty code is
''' passed to objAutenticar.BuscaAutenticacao when the box loses focus. Loading the form and Button5
''' both call Limpar and return focus to the box. Button6 sends the fields on screen to
''' objGeral.AutenticarReimpressao, choosing its arguments by TxtTipo.
''' </summary>
Public Class FrmAutenticar
    Protected objAutenticar As New dbAutenticar
    Protected objGeral As New dbGeral

    Private Sub TxtAutenticacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAutenticacao.KeyPress
        ' A zero result from SoNumeros marks the key as rejected, and setting Handled then keeps
        ' it out of the box.
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub FrmAutenticar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objAutenticar.Limpar()
        TxtAutenticacao.Focus()
    End Sub

    Private Sub TxtAutenticacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAutenticacao.LostFocus
        ' An empty box is skipped because CDbl of an empty string throws.
        If TxtAutenticacao.Text <> "" Then
            objAutenticar.BuscaAutenticacao(CDbl(TxtAutenticacao.Text))
        End If
    End Sub

    Private Sub TxtAutenticacao_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAutenticacao.TextChanged

    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        objAutenticar.Limpar()
        TxtAutenticacao.Focus()
    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        If TxtTipo.Text = "Baixa" Then
            objGeral.AutenticarReimpressao("Baixa", TxtNossoNumero.Text, TxtSeqSistema.Text, TxtAno.Text, TxtParcela.Text, TxtVencimento.Text, TxtPagamento.Text, TxtValorPago.Text, TxtSistema.Text, TxtMes.Text, TxtCdDivida.Text, TxtCdSubDivida.Text, CDec(TxtValor.Text), 0, TxtAutenticacao.Text, CDate(TxtData.Text))
        Else
            ' Any type other than "Baixa" is sent as "DAM", with the nosso número repeated, the
            ' year taken from characters 7 to 10 of a dd/mm/yyyy due date, parcel 1 and "0" for
            ' the codes.
            objGeral.AutenticarReimpressao("DAM", TxtNossoNumero.Text, TxtNossoNumero.Text, Mid(TxtVencimento.Text, 7, 4), 1, TxtVencimento.Text, TxtPagamento.Text, TxtValorPago.Text, "0", "0", "0", "0", CDec(TxtValor.Text), 0, TxtAutenticacao.Text, CDate(TxtData.Text))
        End If
    End Sub
End Class
