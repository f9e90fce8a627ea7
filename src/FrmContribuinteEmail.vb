''' <summary>
''' Composes and sends a credentialing notice by email to a recipient whose details the caller
''' places in the public fields destinatario, nome, aprovado and contarcpfcnpj before the form
''' loads. On load, the message is prefilled with one of four texts, chosen by aprovado and by
''' whether contarcpfcnpj is above zero, each including WkDescricaoFirma, and the caret is put after
''' the text so the user can add to it. Sending rejects a blank message, shows a loading picture
''' around the EnviarEmail call, displays any non-empty returned text and closes; Button1 closes
''' without sending.
''' </summary>
Public Class FrmContribuinteEmail

    Protected objContribuinteEmail As New dbContribuinteEmail
    Public destinatario As String
    Public aprovado As Boolean
    Public nome As String
    Public contarcpfcnpj As Integer
    Private Sub btnEnviar_Click(sender As Object, e As EventArgs) Handles btnEnviar.Click
        Dim ws_retorno As String = ""

        If Trim(txtMensagem.Text) = "" Then
            MsgBox("Campo mensagem obrigatório em branco!")
            txtMensagem.Focus()
            Exit Sub
        End If

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ws_retorno = objContribuinteEmail.EnviarEmail(destinatario, txtMensagem.Text, nome, aprovado)
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

        If ws_retorno <> "" Then
            MsgBox(ws_retorno)
        End If

        Me.Close()

    End Sub

    Private Sub FrmContribuinteEmail_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If contarcpfcnpj > 0 Then
            If aprovado = True Then
                Me.txtMensagem.Text = "Seu Credenciamento foi atualizado com sucesso na " & WkDescricaoFirma
            Else
                Me.txtMensagem.Text = "Seu Credenciamento foi recusado pelo orgão " & WkDescricaoFirma & ", consta CPF/CNPJ no sistema"
            End If
        Else
            If aprovado = True Then
                Me.txtMensagem.Text = "Seu Credenciamento foi efetuado com sucesso na " & WkDescricaoFirma
            Else
                Me.txtMensagem.Text = "Seu Credenciamento foi recusado pelo orgão " & WkDescricaoFirma
            End If
        End If


        Me.txtMensagem.Focus()
        Me.txtMensagem.SelectionStart = Len(txtMensagem.Text) + 1

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
