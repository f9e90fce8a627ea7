''' <summary>
''' Windows form that gathers the parameters for generating a file and passes them to a
''' dbImpressaoArq instance, which also fills and clears the form's fields. On load, the system and
''' collection-type lists are filled, then the form is cleared. Picking a collection type reloads
''' bank/assignor data. The request button checks the required fields, then calls GerarArquivo and
''' shows the string it returns.
''' </summary>
Public Class FrmImpressaoArq

    Protected objImpressaoArq As New dbImpressaoArq()

    Private Sub FrmImpressaoArq_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        'ALIMENTA CMBSISTEMA
        objImpressaoArq.AlimentaSistema()

        'ALIMENTA CMBARRECADAÇÃO
        objImpressaoArq.AlimentaTipoArrecadacao()

        'LIMPAR
        'CMBARRECADAÇÃO
        'TXTEXERCICIO
        objImpressaoArq.Limpar()

    End Sub

    Private Sub BtRequerimento_Click(sender As System.Object, e As System.EventArgs) Handles BtRequerimento.Click

        Dim strRet As String = ""

        ' Only empty text is rejected, checked in this order; the first empty field shows its
        ' message and stops the handler.
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Inválido para Geração do Arquivo!")
            Exit Sub
        ElseIf CmbArrecadacao.Text = "" Then
            MsgBox("Tipo de Arrecadação Inválido!")
            Exit Sub
        ElseIf CmbSistema.Text = "" Then
            MsgBox("Sistema Inválido!")
            Exit Sub
        ElseIf TxtMensagemUnica.Text = "" Then
            MsgBox("Mensagem da Parcela Única Obrigatória!")
            Exit Sub
        ElseIf TxtMensagemParcelas.Text = "" Then
            MsgBox("Mensagem das Parcelas Obrigatória!")
            Exit Sub
        End If

        ' Exercise and both combo values go through CInt, so non-numeric content here throws.
        strRet = objImpressaoArq.GerarArquivo(CInt(TxtExercicio.Text), TxtDatadoArquivo.Text, CInt(CmbArrecadacao.SelectedValue), CInt(CmbSistema.SelectedValue), TxtComentario.Text, TxtAgencia.Text, TxtCedente.Text, ChISS.Checked)

        PictureCarregando.Visible = False
        ' Refresh repaints at once, so the picture disappears before the modal message box blocks.
        PictureCarregando.Refresh()

        MsgBox(strRet)

    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Key As Short = CShort(Asc(e.KeyChar))
        Key = ValidaTextBox.SoNumeros(Key)
        ' SoNumeros returning 0 marks the key as rejected; setting Handled keeps the character out
        ' of the box.
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtLimpar_Click(sender As Object, e As System.EventArgs) Handles BtLimpar.Click
        objImpressaoArq.Limpar()
    End Sub

    Private Sub CmbArrecadacao_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbArrecadacao.SelectedIndexChanged

        ' Any exception from the conversion or the loading is swallowed silently.
        Try
            objImpressaoArq.AlimentaBancoCedente(CInt(CmbArrecadacao.SelectedValue))
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
    End Sub

End Class
