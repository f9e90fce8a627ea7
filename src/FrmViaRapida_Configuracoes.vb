''' <summary>
''' Loads and saves four text settings (a web-service user and password and a municipality user and
''' password) through one dbViaRapida object. When the form loads, a missing key is inserted and a
''' stored key fills its textbox. Saving writes all four textboxes back, reloads them, then
''' confirms.
''' </summary>
Public Class FrmViaRapida_Configuracoes

    ''' <summary>
    ''' Both the loader and the save handler use this one data object.
    ''' </summary>
    Protected objViaRapida As New dbViaRapida

    Protected Sub CarregarConfiguracoes()
        Dim contador As Integer = 0

        ' A count of zero means the key has no stored row yet. The key is inserted and its textbox
        ' keeps its current text; otherwise the stored value fills the textbox.
        contador = CInt(objViaRapida.ContarConfig("usuarioWebService"))
        If contador = 0 Then
            objViaRapida.InserirConfig("usuarioWebService")
        Else
            txtUsuarioWebService.Text = CStr(objViaRapida.BuscarConfig("usuarioWebService"))
        End If

        contador = 0
        contador = CInt(objViaRapida.ContarConfig("passwordWebService"))
        If contador = 0 Then
            objViaRapida.InserirConfig("passwordWebService")
        Else
            txtPasswordWebService.Text = CStr(objViaRapida.BuscarConfig("passwordWebService"))
        End If

        contador = 0
        contador = CInt(objViaRapida.ContarConfig("usuarioMunicipio"))
        If contador = 0 Then
            objViaRapida.InserirConfig("usuarioMunicipio")
        Else
            txtUsuarioMunicipio.Text = CStr(objViaRapida.BuscarConfig("usuarioMunicipio"))
        End If

        contador = 0
        contador = CInt(objViaRapida.ContarConfig("passwordMunicipio"))
        If contador = 0 Then
            objViaRapida.InserirConfig("passwordMunicipio")
        Else
            txtPasswordMunicipio.Text = CStr(objViaRapida.BuscarConfig("passwordMunicipio"))
        End If
    End Sub

    Private Sub FrmViaRapida_Configuracoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregarConfiguracoes()
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Dim retorno As Integer = 0

        retorno = CInt(objViaRapida.AtualizarConfigs("usuarioMunicipio", txtUsuarioMunicipio.Text))
        retorno = CInt(objViaRapida.AtualizarConfigs("passwordMunicipio", txtPasswordMunicipio.Text))

        retorno = CInt(objViaRapida.AtualizarConfigs("usuarioWebService", txtUsuarioWebService.Text))
        retorno = CInt(objViaRapida.AtualizarConfigs("passwordWebService", txtPasswordWebService.Text))

        ' Reloading reads the four keys back, so the textboxes show what the store now holds.
        CarregarConfiguracoes()

        MsgBox("Configuração Salva com sucesso!")
    End Sub

End Class
