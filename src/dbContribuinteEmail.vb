Imports System.Data.SqlClient

''' <summary>
''' The e-mail that tells a taxpayer who signed up on the web portal that the registration was
''' approved or refused (FrmAprovaContribuinte through FrmContribuinteEmail). It goes through
''' System.Net.Mail to the server of the "administracao" row of tb_configuracao_web_adm
''' (FrmConfiguracaoWeb_Adm), as the portal's other mail (dbFiscalWeb) does.
''' </summary>
Public Class dbContribuinteEmail

    Private Function Configuracao() As DataRow
        Dim da As New SqlDataAdapter("Select * from tb_configuracao_web_adm where nome = @nome", conn)
        da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "administracao"
        Dim dt As New DataTable
        da.Fill(dt)
        If dt.Rows.Count = 0 Then Return Nothing
        Return dt.Rows(0)
    End Function

    ''' <summary>True when the configured mail server answers on its port within five seconds.</summary>
    Function VerificaConexao() As Boolean
        Try
            Dim cfg As DataRow = Configuracao()
            If cfg Is Nothing Then Return False
            Using cliente As New Net.Sockets.TcpClient
                Return cliente.ConnectAsync(cfg("smtp_email").ToString, CInt(cfg("porta_email"))).Wait(5000) AndAlso cliente.Connected
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the message to the taxpayer; returns "" when it was sent, else the reason it was not.
    ''' </summary>
    Function EnviarEmail(ByVal destinatario As String, ByVal mensagem As String, ByVal nome As String, ByVal aprovado As Boolean) As String
        Try
            Dim cfg As DataRow = Configuracao()
            If cfg Is Nothing Then Return "Configurar Parâmetros para envio de email! - Nome: administracao"
            Dim remetente As String = cfg("email_email").ToString
            Dim senha As String = Crypt(cfg("senha_email").ToString)
            If remetente = "" Or senha = "" Or cfg("porta_email").ToString = "" Or cfg("smtp_email").ToString = "" Then
                Return "EMAIL - Parâmetros de configuração inválido!"
            End If
            Using mensagemEmail As New Net.Mail.MailMessage(remetente, destinatario)
                mensagemEmail.Subject = "Credenciamento " & If(aprovado, "aprovado", "recusado") & " - " & WkDescricaoFirma
                mensagemEmail.Body = "Prezado(a) " & nome & "," & vbCrLf & vbCrLf & mensagem
                Using smtp As New Net.Mail.SmtpClient(cfg("smtp_email").ToString, CInt(cfg("porta_email")))
                    smtp.Credentials = New Net.NetworkCredential(remetente, senha)
                    smtp.Send(mensagemEmail)
                End Using
            End Using
            Return ""
        Catch ex As Exception
            Return "Erro - Email não enviado!"
        End Try
    End Function

End Class
