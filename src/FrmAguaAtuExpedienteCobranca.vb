' Form for entering an Exercício and an expediente value and saving them through a
' dbAguaAtuExpedienteCobranca instance. Both text boxes filter keystrokes through
' ValidaTextBox.SoNumeros. Load calls Limpar on the data object, and Button1 checks the Exercício
' before calling gravar.
Imports System.Windows.Forms
Public Class FrmAguaAtuExpedienteCobranca
    ''' <summary>
    ''' One instance is shared by the Load handler (Limpar) and Button1 (gravar).
    ''' </summary>
    Protected objAguaAtuExpedienteCobranca As New dbAguaAtuExpedienteCobranca

#Region "Componentes"
    Private Sub TxtExercicio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        'Carregando o Parâmetro com o valor da função SoNumeros
        Dim x As Short
        x = Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)

        ' When SoNumeros returns zero for the key's character code, setting Handled discards the
        ' keystroke.
        If x = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExpediente_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtExpediente.TextChanged
        ' Reformats the box on every text change, including changes typed by the user.
        Utils.TextBoxMoeda(TxtExpediente)
    End Sub

    Private Sub TxtExpediente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExpediente.KeyPress
        'Carregando o Parâmetro com o valor da função SoNumeros
        Dim x As Short
        x = Asc(e.KeyChar)
        x = ValidaTextBox.SoNumeros(x)

        If x = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim vMsg As String

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Inválido")
            TxtExercicio.Focus()
            Exit Sub
        End If
        ' The values are compared as text; on a mismatch, answering No returns focus without
        ' saving.
        If TxtExercicio.Text <> CadSis.WkExercicio Then
            If MsgBox("Exercício digitado difente do exercício atual, Deseja Continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                TxtExercicio.Focus()
                Exit Sub
            End If
        End If
        vMsg = objAguaAtuExpedienteCobranca.gravar(TxtExercicio.Text, TxtExpediente.Text)
        ' The confirmation appears only when gravar returns an empty string; any other return
        ' shows nothing here.
        If vMsg = "" Then
            MsgBox("Expediente Atualizado!")
        End If

    End Sub

    Private Sub FrmAguaAtuExpedienteCobranca_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objAguaAtuExpedienteCobranca.Limpar()
    End Sub

#End Region

End Class
