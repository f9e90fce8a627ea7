''' <summary>
''' Lists records for an exercise and certificate number, then writes a livro and folha pair onto
''' the selected ones. Button1 validates both inputs, stores them in the two fields and calls
''' ConsultaDivida on objExecucao_LivroFolha. BtConfirma validates livro and folha, confirms with
''' the user, calls AtualizarRegistros and repeats ConsultaDivida with the stored values. All four
''' text boxes share the same keystroke filter. The stored exercise and certificate stay 0 until the
''' first lookup, so a confirm before any lookup reloads with zeros.
''' </summary>
Public Class FrmExecucao_LivroFolha

    Protected objExecucao_LivroFolha As New dbExecucao_LivroFolha

    ' Exercise and certificate used for the last listing, reused when the grid is reloaded.
    Private intExercicioConsultado As Integer
    Private intCertidaoConsultada As Integer

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Call TxtExercicio.Focus()
            Exit Sub
        End If

        If TxtCertidao.Text = "" Then
            MsgBox("Número da Certidão Obrigatório!")
            Call TxtCertidao.Focus()
            Exit Sub
        End If

        ' Clearing livro and folha on each lookup means values typed for an earlier listing are
        ' not carried into the new one.
        Me.TxtLivro.Text = ""
        Me.TxtFolha.Text = ""

        ' Kept in fields so BtConfirma can reload the same listing after updating, even if the
        ' text boxes were edited in the meantime.
        intExercicioConsultado = CInt(Me.TxtExercicio.Text)
        intCertidaoConsultada = CInt(Me.TxtCertidao.Text)

        Call objExecucao_LivroFolha.ConsultaDivida(intExercicioConsultado, intCertidaoConsultada)

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim codigo As Short = Asc(e.KeyChar)

        ' A zero from ValidaTextBox.SoNumeros marks a rejected key, and setting Handled discards
        ' it before it reaches the box.
        codigo = ValidaTextBox.SoNumeros(codigo)
        If codigo = 0 Then
            e.Handled() = True
        End If
    End Sub

    Private Sub TxtCertidao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCertidao.KeyPress
        Dim codigo As Short = Asc(e.KeyChar)

        codigo = ValidaTextBox.SoNumeros(codigo)
        If codigo = 0 Then
            e.Handled() = True
        End If
    End Sub

    Private Sub FrmExecucao_LivroFolha_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Limpar runs once when the form loads, before any lookup has been made.
        Call objExecucao_LivroFolha.Limpar()
    End Sub

    Private Sub ch_sel_CheckedChanged(sender As Object, e As EventArgs) Handles ch_sel.CheckedChanged
    End Sub

    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        Call objExecucao_LivroFolha.MarcarTodos(Me.ch_sel.Checked)
    End Sub

    Private Sub TxtLivro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtLivro.KeyPress
        Dim codigo As Short = Asc(e.KeyChar)

        codigo = ValidaTextBox.SoNumeros(codigo)
        If codigo = 0 Then
            e.Handled() = True
        End If
    End Sub

    Private Sub TxtFolha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtFolha.KeyPress
        Dim codigo As Short = Asc(e.KeyChar)

        codigo = ValidaTextBox.SoNumeros(codigo)
        If codigo = 0 Then
            e.Handled() = True
        End If
    End Sub

    Private Sub BtConfirma_Click(sender As Object, e As EventArgs) Handles BtConfirma.Click

        Dim str As String = ""

        If TxtLivro.Text = "" Then
            MsgBox("Livro Obrigatório!")
            Call TxtLivro.Focus()
            Exit Sub
        End If

        If TxtFolha.Text = "" Then
            MsgBox("Número da Folha Obrigatório!")
            Call TxtFolha.Focus()
            Exit Sub
        End If

        ' A result of "S" triggers an extra Yes/No warning whose default button is No, so pressing
        ' Enter cancels.
        If objExecucao_LivroFolha.VerificaLivroFolha() = "S" Then
            If MsgBox("Registro(s) selecionado(s) consta Livro\Folha, Deseja Continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        If MsgBox("Deseja atualizar registro(s) selecionado(s) com o livro: " & TxtLivro.Text & " Folha: " & TxtFolha.Text & "", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

            ' An empty string back from AtualizarRegistros means success, and any other text is
            ' reported only as a generic error.
            str = objExecucao_LivroFolha.AtualizarRegistros(CInt(TxtLivro.Text), CInt(TxtFolha.Text))

            If str = "" Then
                MsgBox("Operação Efetuada com Sucesso!")
            Else
                MsgBox("Ocorreu um erro na atualização do(s) registro(s)!")
            End If

            ' The reload runs after both success and failure, so the grid shows whatever state the
            ' update left.
            Call objExecucao_LivroFolha.ConsultaDivida(intExercicioConsultado, intCertidaoConsultada)

        Else
            MsgBox("Operação Cancelada!")
            Exit Sub
        End If

    End Sub
End Class
