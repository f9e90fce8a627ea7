''' <summary>
''' A Windows form that copies an existing IPTU record into one or more new records. Novo enables
''' the data panel and clears it through objIptuDuplicarCadastro. The reference record is chosen in
''' one of two ways: typing its number, which is checked when the box loses focus, or picking a
''' taxpayer in the combo, whose selected value is the record number and which also fills the
''' address. Salvar validates the inputs, checks any chosen new number against existing keys, then
''' calls DuplicarImovel on objCadastroIptu, passing TxtExercicio twice. Toolbar items 0 to 2 switch
''' between the idle and editing states.
''' </summary>
Public Class FrmIptuDuplicarCadastro


    Protected objIptuDuplicarCadastro As New dbIptuDuplicarCadastro
    Protected objCadastroIptu As New dbCadastro_Iptu

    Private Sub FrmIptuDuplicarCadastro_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        objIptuDuplicarCadastro.AlimentaContribuinte()
        objIptuDuplicarCadastro.Limpar()

    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        ' Asc gives the key's character code, and a zero result from SoNumeros marks the key as
        ' rejected, so Handled keeps it out of the box.
        Dim sKey As Int16 = Asc(e.KeyChar)
        sKey = ValidaTextBox.SoNumeros(sKey)
        If sKey = 0 Then e.Handled = True

    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        Dim x As String

        If TxtCadastro.Text <> "" Then
            ' BuscaCadastro returns an empty string when the record exists, and any other text
            ' counts as not found.
            x = objIptuDuplicarCadastro.BuscaCadastro(TxtCadastro.Text)
            If x = "" Then
                ' Val tolerates leading zeros, so "00123" becomes 123 and selects the combo item
                ' whose value is 123.
                CmbContribuinte.SelectedValue = CLng(Val(TxtCadastro.Text))
            Else
                MsgBox("Cadastro não encontrado!")
                TxtCadastro.Text = ""
                TxtCadastro.Focus()
            End If

        End If

    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged
        If TxtCadastro.Text = "" Then
            ' Emptying the number resets the combo to -1 and LimparDados clears the dependent
            ' fields.
            CmbContribuinte.SelectedValue = -1
            objIptuDuplicarCadastro.LimparDados()
        End If

    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try

            ' This assignment raises TxtCadastro_TextChanged, and the address is then looked up
            ' for the global exercise WkExercicio.
            TxtCadastro.Text = CmbContribuinte.SelectedValue
            TxtEndereco.Text = objIptuDuplicarCadastro.BuscaDadosIptu(WkExercicio, TxtCadastro.Text)

        Catch ex As Exception
        End Try


    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged

        Try

            TxtCadastro.Text = CmbContribuinte.SelectedValue

        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtTerreno_TextChanged(sender As Object, e As EventArgs) Handles TxtTerreno.TextChanged
        ' TextBoxMoeda reformats the box as currency on every change.
        TextBoxMoeda(TxtTerreno)
    End Sub

    Private Sub TxtEdificacao_TextChanged(sender As Object, e As EventArgs) Handles TxtEdificacao.TextChanged
        TextBoxMoeda(TxtEdificacao)
    End Sub

    Private Sub TxtTestada_Imovel_TextChanged(sender As Object, e As EventArgs) Handles TxtTestada_Imovel.TextChanged
        TextBoxMoeda(TxtTestada_Imovel)
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ToolBotoes.Items(0).Enabled = False
        ToolBotoes.Items(1).Enabled = True
        ToolBotoes.Items(2).Enabled = True
        FrmDados.Enabled = True
        objIptuDuplicarCadastro.Limpar()
        TxtCadastro.Focus()
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ToolBotoes.Items(0).Enabled = True
        ToolBotoes.Items(1).Enabled = False
        ToolBotoes.Items(2).Enabled = False
        FrmDados.Enabled = False
        objIptuDuplicarCadastro.Limpar()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click

        Dim x As String = ""

        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Referência Inválido!")
            Exit Sub
        End If

        If TxtQuantidade.Text = "" Then
            MsgBox("Quantidade de Novos Cadastros Inválido!")
            Exit Sub
        End If

        If TxtNovoCadastro.Text <> "" Then
            ' VerificaChave must return "0" for an unused number, and any other value stops the
            ' save.
            x = objIptuDuplicarCadastro.VerificaChave(TxtExercicio.Text, TxtNovoCadastro.Text)
            If x <> "0" Then
                MsgBox("Número do novo cadastro inválido, duplicado!")
                Exit Sub
            End If
        Else
            ' A blank new number is sent to DuplicarImovel as 0.
            TxtNovoCadastro.Text = 0
        End If

        ' Refresh paints the loading image before the long DuplicarImovel call blocks the form.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        x = objCadastroIptu.DuplicarImovel(TxtExercicio.Text, TxtExercicio.Text, TxtCadastro.Text,
                                           TxtNovoCadastro.Text, TxtQuantidade.Text, TxtIncremento.Text)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        ' Only the exact result "Erro" suppresses the success message, and the toolbar is reset
        ' whatever the result.
        If x <> "Erro" Then
            MsgBox("Operação Concluída com Sucesso!")
        End If

        ToolBotoes.Items(0).Enabled = True
        ToolBotoes.Items(1).Enabled = False
        ToolBotoes.Items(2).Enabled = False
        FrmDados.Enabled = False
    End Sub

    Private Sub TxtNovoCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNovoCadastro.KeyPress
        ' Same digit-only filter as TxtCadastro, applied to the new record number.
        Dim sKey As Int16 = Asc(e.KeyChar)
        sKey = ValidaTextBox.SoNumeros(sKey)
        If sKey = 0 Then e.Handled = True
    End Sub

    Private Sub TxtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtQuantidade.KeyPress
        ' Digit-only filter for the count of records to create.
        Dim sKey As Int16 = Asc(e.KeyChar)
        sKey = ValidaTextBox.SoNumeros(sKey)
        If sKey = 0 Then e.Handled = True
    End Sub

    Private Sub TxtIncremento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtIncremento.KeyPress
        Dim sKey As Int16 = Asc(e.KeyChar)
        sKey = ValidaTextBox.SoNumeros(sKey)
        If sKey = 0 Then e.Handled = True
    End Sub
End Class
