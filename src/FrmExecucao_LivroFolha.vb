''' <summary>
''' Takes a tax year and certificate number, has objExecucao_LivroFolha load that certificate's
''' debts, then writes the typed book and page onto the selected entries. The form itself only
''' checks input, asks for confirmation and reports results; every lookup, selection change and
''' update goes through that one shared objExecucao_LivroFolha instance. A search must come before
''' an update, and after each update the same search runs again to refresh the list.
''' </summary>
Public Class FrmExecucao_LivroFolha

    Protected objExecucao_LivroFolha As New dbExecucao_LivroFolha

    ' Exercise and certificate of the last search, reused when the list is reloaded.
    Private intExercicioConsultado As Integer
    Private intCertidaoConsultada As Integer

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            TxtExercicio.Focus()
            Return
        End If

        If TxtCertidao.Text = "" Then
            MsgBox("Número da Certidão Obrigatório!")
            TxtCertidao.Focus()
            Return
        End If

        ' Book and page are cleared on every new search, so they have to be typed again before
        ' each update.
        TxtLivro.Text = ""
        TxtFolha.Text = ""

        intExercicioConsultado = TxtExercicio.Text
        intCertidaoConsultada = TxtCertidao.Text
        objExecucao_LivroFolha.ConsultaDivida(intExercicioConsultado, intCertidaoConsultada)

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress

        Dim pressionada As Short

        pressionada = Asc(e.KeyChar)
        ' SoNumeros is given the key code, and a result of 0 counts as a rejected key; setting
        ' Handled then drops that keystroke. The other three KeyPress handlers follow the same
        ' pattern.
        pressionada = ValidaTextBox.SoNumeros(pressionada)

        If pressionada = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCertidao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCertidao.KeyPress

        Dim pressionada As Short

        pressionada = Asc(e.KeyChar)
        pressionada = ValidaTextBox.SoNumeros(pressionada)

        If pressionada = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub FrmExecucao_LivroFolha_Load(sender As Object, e As EventArgs) Handles Me.Load

        objExecucao_LivroFolha.Limpar()

    End Sub

    Private Sub ch_sel_CheckedChanged(sender As Object, e As EventArgs) Handles ch_sel.CheckedChanged

    End Sub

    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click

        ' Click fires only when the user clicks the box, and it passes the box's new Checked state
        ' so every entry is marked or unmarked together.
        objExecucao_LivroFolha.MarcarTodos(ch_sel.Checked)

    End Sub

    Private Sub TxtLivro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtLivro.KeyPress

        Dim pressionada As Short

        pressionada = Asc(e.KeyChar)
        pressionada = ValidaTextBox.SoNumeros(pressionada)

        If pressionada = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtFolha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtFolha.KeyPress

        Dim pressionada As Short

        pressionada = Asc(e.KeyChar)
        pressionada = ValidaTextBox.SoNumeros(pressionada)

        If pressionada = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub BtConfirma_Click(sender As Object, e As EventArgs) Handles BtConfirma.Click

        Dim Retorno As String = ""

        If TxtLivro.Text = "" Then
            MsgBox("Livro Obrigatório!")
            TxtLivro.Focus()
            Return
        End If

        If TxtFolha.Text = "" Then
            MsgBox("Número da Folha Obrigatório!")
            TxtFolha.Focus()
            Return
        End If

        ' "S" means some selected entry already has a book and page. The default button is No, so
        ' pressing Enter stops before anything is overwritten.
        If objExecucao_LivroFolha.VerificaLivroFolha() = "S" Then
            If (MsgBox("Registro(s) selecionado(s) consta Livro\Folha, Deseja Continuar?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo)) = vbNo Then
                Return
            End If
        End If

        If MsgBox("Deseja atualizar registro(s) selecionado(s) com o livro: " & TxtLivro.Text & " Folha: " & TxtFolha.Text & "", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = vbYes Then

            Retorno = objExecucao_LivroFolha.AtualizarRegistros(TxtLivro.Text, TxtFolha.Text)

            ' An empty return string means success. Any other text is treated as failure, and that
            ' text is not shown to the user.
            If Retorno = "" Then
                MsgBox("Operação Efetuada com Sucesso!")
            Else
                MsgBox("Ocorreu um erro na atualização do(s) registro(s)!")
            End If

            ' The search runs again with the year and certificate of the last search whether the
            ' update succeeded or failed.
            objExecucao_LivroFolha.ConsultaDivida(intExercicioConsultado, intCertidaoConsultada)

        Else
            MsgBox("Operação Cancelada!")
        End If


    End Sub

End Class
