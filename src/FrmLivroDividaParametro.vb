''' <summary>
''' Gathers an exercise year, a system and optional filters (register, year, month, instalment, debt
''' and sub-debt codes), then drives a book generation through the shared objLivroDividaParametro
''' instance. The generate button checks the year and the system first. BuscaDebitos must then
''' return a non-zero value, and NumeroLivro supplies the book number for the year. After the user
''' confirms, Gerar and ATUALIZAR_CADASTRO_FINANCEIRO run in that order with that same number. The
''' filter boxes drop keystrokes that ValidaTextBox.SoNumeros maps to zero, and a password prompt
''' unlocks the year and inscription-date fields.
''' </summary>
Public Class FrmLivroDividaParametro

    Protected objLivroDividaParametro As New dbLivroDividaParametro

    Private Sub FrmLivroDividaParametro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The system list is filled before limpar runs, so the reset applies to a form whose combo
        ' already holds its items.
        objLivroDividaParametro.AlimentaSistema()
        objLivroDividaParametro.limpar()
    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Pressing Delete drops the chosen system, so the user must pick one again before
            ' generating.
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub BtGerar_Click(sender As Object, e As EventArgs) Handles BtGerar.Click
        Dim numero_livro As Integer = 0
        Dim sistema As Integer = 0
        Dim liberacao As String = ""
        Dim retorno As Integer = 0
        ' The parsed value is discarded. The call only rejects a year that is empty or not a whole
        ' number, e.g. "20a4".
        If Not Integer.TryParse(TxtExercicio.Text, Nothing) Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        Else
            ' The check is on the combo's text rather than on SelectedValue, which is read only
            ' once some text is present.
            If CmbSistema.Text <> "" Then
                sistema = CmbSistema.SelectedValue
            Else
                MsgBox("Favor Selecionar um Sistema!")
                CmbSistema.Focus()
                Exit Sub
            End If
            retorno = objLivroDividaParametro.BuscaDebitos(CInt(CmbSistema.SelectedValue), TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text)
            ' A zero result stops the run before a book number is requested.
            If retorno = 0 Then
                MsgBox("Erro - Não foi possivel inscrever o(s) débito(s)!")
                Exit Sub
            End If
            ' A year that is not a whole number is rejected above, so CInt does not fail here.
            numero_livro = objLivroDividaParametro.NumeroLivro(CInt(TxtExercicio.Text))
            ' DefaultButton2 makes "No" the default answer, so pressing Enter cancels.
            If MsgBox("Confirma Geração do Livro de Numero: " & numero_livro & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                PictureCarregando.Visible = True
                ' Refresh repaints the loading image at once, because Gerar runs on the same
                ' thread and blocks painting until it returns.
                PictureCarregando.Refresh()
                ' liberacao is still the empty string here. The observation is prefixed with a
                ' fixed label before it is passed on.
                objLivroDividaParametro.Gerar(numero_livro, CInt(TxtExercicio.Text), TxtDataInscricao.Value.Date, sistema, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, "INCRIÇÃO NA DIVIDA MANUAL - " & TxtObservacao.Text, liberacao)
                ' This runs only after Gerar returns and uses the same year and book number.
                objLivroDividaParametro.ATUALIZAR_CADASTRO_FINANCEIRO(CInt(TxtExercicio.Text), numero_livro)
                PictureCarregando.Visible = False
                PictureCarregando.Refresh()
                If MsgBox("Geração do Livro: " & numero_livro & " Efetuado Com Sucesso! Deseja Gerar a Impressão do Livro?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    FrmRelLivroDivida.MdiParent = MdiPrincipal
                    FrmRelLivroDivida.StartPosition = FormStartPosition.CenterScreen
                    FrmRelLivroDivida.Show()
                    FrmRelLivroDivida.Focus()
                    Me.Close()
                End If
                ' limpar runs whether or not the report was opened, including after Me.Close when
                ' it was.
                objLivroDividaParametro.limpar()
            Else
                MsgBox("Operação Cancelada pelo Usuário!")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim senha As String = ""
        senha = InputBox("Digite a senha para Liberação: ")
        ' Only a match with the stored setting enables the year and date fields. Any other input,
        ' including a cancelled prompt, changes nothing.
        If senha = My.Settings.SenhaLivroDividaParametro Then
            TxtExercicio.Enabled = True
            TxtDataInscricao.Enabled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        ' Setting Handled when SoNumeros returns zero keeps the character out of the box.
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim ch As Short

        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_TextChanged(sender As Object, e As EventArgs) Handles TxtMes.TextChanged

    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim ch As Short

        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_TextChanged(sender As Object, e As EventArgs) Handles TxtParcela.TextChanged

    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim ch As Short

        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_TextChanged(sender As Object, e As EventArgs) Handles TxtCodDivida.TextChanged

    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim ch As Short

        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim ch As Short

        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
