''' <summary>
''' A Windows form for viewing, editing, creating and deleting one stored Sinter API configuration:
''' the URL, token endpoint, client ID and client secret. Every read and write goes through the
''' objSinterApi instance, and config objects move between it and the text boxes through Carregar
''' and CarregarObj. Load, Cancel and Save each reload the stored configuration and then call
''' BotaoInicio with the toolbar and frame. New and Alter call BotaoNovoAlterar before editing. New
''' is refused while a stored configuration exists, so at most one can be created from this form.
''' </summary>
Public Class FrmSinterApiConfig
    ''' <summary>
    ''' The single data-access instance shared by the load, cancel, save, delete and new handlers.
    ''' </summary>
    Protected objSinterApi As New dbSinterApi

    Private Sub FrmSinterApiConfig_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' CarregarConfiguracao can return Nothing; in that case the text boxes keep whatever they
        ' already hold.
        Dim config As dbSinterApiMap.SinterApiConfig = objSinterApi.CarregarConfiguracao()
        If Not IsNothing(config) Then
            Carregar(config)
        End If
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Sub Carregar(config As dbSinterApiMap.SinterApiConfig)

        txtID.Text = config.id
        txtUrlApi.Text = config.urlApi
        txtTokenEndPoint.Text = config.tokenEndpoint
        txtClientID.Text = config.clientId
        txtClientSecret.Text = config.clientSecret
    End Sub

    ''' <summary>
    ''' Builds a new config from the current text-box values, including the id, so the id in txtID
    ''' is sent along when saving.
    ''' </summary>
    Function CarregarObj()
        Dim config As New dbSinterApiMap.SinterApiConfig
        With config
            .id = txtID.Text
            .urlApi = txtUrlApi.Text
            .tokenEndpoint = txtTokenEndPoint.Text
            .clientId = txtClientID.Text
            .clientSecret = txtClientSecret.Text
        End With
        Return config
    End Function

    Sub Limpar()
        ' The id box is set to "0" rather than emptied, so a later CarregarObj reads "0" as the
        ' id.
        txtID.Text = "0"
        txtUrlApi.Clear()
        txtTokenEndPoint.Clear()
        txtClientID.Clear()
        txtClientSecret.Clear()
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first one that is blank or
    ''' whitespace-only. For example, if UrlApi and ClientID are both blank, only the UrlApi message
    ''' appears and focus goes to UrlApi.
    ''' </summary>
    Public Function ValidarCampos() As Boolean
        If Trim(txtUrlApi.Text) = "" Then
            MsgBox("Campo obrigatório UrlApi em branco!", MsgBoxStyle.Information)
            txtUrlApi.Focus()
            Return False
        End If

        If Trim(txtTokenEndPoint.Text) = "" Then
            MsgBox("Campo obrigatório TokenEndPoint em branco!", MsgBoxStyle.Information)
            txtTokenEndPoint.Focus()
            Return False
        End If

        If Trim(txtClientID.Text) = "" Then
            MsgBox("Campo obrigatório ClientID em branco!", MsgBoxStyle.Information)
            txtClientID.Focus()
            Return False
        End If

        If Trim(txtClientSecret.Text) = "" Then
            MsgBox("Campo obrigatório ClientSecret em branco!", MsgBoxStyle.Information)
            txtClientSecret.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' Filled fields are taken as the sign that a configuration is loaded, so editing starts
        ' only when all four are non-blank.
        If Trim(txtUrlApi.Text) <> "" And
            Trim(txtTokenEndPoint.Text) <> "" And
            Trim(txtClientID.Text) <> "" And
            Trim(txtClientSecret.Text) <> "" Then

            BotaoNovoAlterar(ToolBotoes, Frame)
            txtUrlApi.Focus()
            Exit Sub
        End If

        MsgBox("Configuração não encontrada para alteração!", MsgBoxStyle.Information)
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' Cancel discards unsaved edits by reloading the stored values; if nothing is stored, the
        ' typed text remains.
        Dim config As dbSinterApiMap.SinterApiConfig = objSinterApi.CarregarConfiguracao()
        If Not IsNothing(config) Then
            Carregar(config)
        End If
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        If Not ValidarCampos() Then Exit Sub

        Dim config As dbSinterApiMap.SinterApiConfig = CarregarObj()
        ' Success is judged only by a positive affected-row count.
        Dim affectedRows As Integer = objSinterApi.SalvarConfiguracao(config)

        If affectedRows > 0 Then
            MsgBox("Configuração salva com sucesso!", MsgBoxStyle.Information)
            ' Reloads after saving so the form shows the stored values rather than the typed ones.
            Dim config2 As dbSinterApiMap.SinterApiConfig = objSinterApi.CarregarConfiguracao()
            If Not IsNothing(config2) Then
                Carregar(config2)
            End If
        Else
            MsgBox("Erro ao salvar configuração!", MsgBoxStyle.Critical)
        End If

        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If Trim(txtUrlApi.Text) <> "" And
            Trim(txtTokenEndPoint.Text) <> "" And
            Trim(txtClientID.Text) <> "" And
            Trim(txtClientSecret.Text) <> "" Then

            If MsgBox("Confirma exclusão da configuração?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Called without arguments, so none of the form's values are passed to the
                ' deletion.
                Dim affectedRows As Integer = objSinterApi.SetDataExclusao()


                If affectedRows > 0 Then
                    MsgBox("Configuração excluída com sucesso!", MsgBoxStyle.Information)
                    Limpar()
                Else
                    MsgBox("Erro ao excluir configuração!", MsgBoxStyle.Critical)
                End If
            End If
            ' Runs whether the user answered Yes or No.
            BotaoInicio(ToolBotoes, Frame)
            Exit Sub
        End If

        MsgBox("Configuração não encontrada para exclusão!")
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' Enforces the single-configuration rule: a new entry is allowed only when nothing is
        ' stored.
        Dim config As dbSinterApiMap.SinterApiConfig = objSinterApi.CarregarConfiguracao()
        If Not IsNothing(config) Then
            MsgBox("É permitida somente uma configuração salva, exclua a atual antes!", MsgBoxStyle.Information)
            Exit Sub
        Else
            BotaoNovoAlterar(ToolBotoes, Frame)
            txtUrlApi.Focus()
        End If
    End Sub
End Class
