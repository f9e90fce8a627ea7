Imports Arrecadacao.dbViaRapidaApiMap

Public Class FrmViaRapidaApiConfig

    ''' <summary>
    ''' Shared by load, cancel, save, delete and new; each handler asks it for the stored
    ''' configuration again instead of keeping a copy in the form.
    ''' </summary>
    Protected objViaRapidaApi As dbViaRapidaApi = New dbViaRapidaApi

    Private Sub FrmViaRapidaApiConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Nothing means no configuration is stored, so the fields keep their designer defaults,
        ' with txtID at "0".
        Dim config As ViaRapidaConfig = objViaRapidaApi.CarregarConfiguracao()

        If Not IsNothing(config) Then
            Carregar(config)
        End If

        ' Called on every path, so the toolbar and Frame always return to the same starting state.
        Call BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Copies a stored record into the controls; the id goes into the hidden txtID, and CarregarObj
    ''' reads it back from there on save.
    ''' </summary>
    Sub Carregar(ByVal config As ViaRapidaConfig)
        txtID.Text = config.id
        txtUsuario.Text = config.usuario
        txtSenha.Text = config.senha
        txtUrlToken.Text = config.url_token
        txtUrlInscricao.Text = config.url_inscricao
        txtUrlConsulta.Text = config.url_consulta
        txtUrlAnalise.Text = config.url_analise
    End Sub

    ''' <summary>
    ''' No return type is declared, so it returns Object; BtSalvar assigns the result straight to a
    ''' ViaRapidaConfig. The id comes from txtID, which is "0" for a record that has not been saved
    ''' yet.
    ''' </summary>
    Function CarregarObj()
        Dim config As New ViaRapidaConfig

        With config
            .id = txtID.Text
            .usuario = txtUsuario.Text
            .senha = txtSenha.Text
            .url_token = txtUrlToken.Text
            .url_inscricao = txtUrlInscricao.Text
            .url_consulta = txtUrlConsulta.Text
            .url_analise = txtUrlAnalise.Text
            ' The current user code is set on every save, whether the record is new or edited.
            .user_criacao = WkCodUsuario
        End With

        Return config
    End Function

    Sub Limpar()
        ' Resets the id to the same "0" the designer gives txtID, so the form looks the same as
        ' when nothing is stored.
        txtID.Text = "0"
        txtUsuario.Clear()
        txtSenha.Clear()
        txtUrlToken.Clear()
        txtUrlInscricao.Clear()
        txtUrlConsulta.Clear()
        txtUrlAnalise.Clear()
    End Sub

    ''' <summary>
    ''' Checks run in screen order and stop at the first blank field, which gets the focus. Trim
    ''' makes a field of only spaces count as blank. Only emptiness is checked.
    ''' </summary>
    Function ValidarCampos() As Boolean

        If Trim(txtUsuario.Text) = "" Then
            MsgBox("Campo obrigatório Usuário em branco!", vbInformation)
            txtUsuario.Focus()
            Return False
        End If

        If Trim(txtSenha.Text) = "" Then
            MsgBox("Campo obrigatório Senha em branco!", vbInformation)
            txtSenha.Focus()
            Return False
        End If

        If Trim(txtUrlToken.Text) = "" Then
            MsgBox("Campo obrigatório Url Token em branco!", vbInformation)
            txtUrlToken.Focus()
            Return False
        End If

        If Trim(txtUrlInscricao.Text) = "" Then
            MsgBox("Campo obrigatório Url Inscricao em branco!", vbInformation)
            txtUrlInscricao.Focus()
            Return False
        End If

        If Trim(txtUrlConsulta.Text) = "" Then
            MsgBox("Campo obrigatório Url Consulta em branco!", vbInformation)
            txtUrlConsulta.Focus()
            Return False
        End If

        If Trim(txtUrlAnalise.Text) = "" Then
            MsgBox("Campo obrigatório Url Analise em branco!", vbInformation)
            txtUrlAnalise.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' A configuration counts as loaded when both user and password are filled; the stored
        ' record is not queried here.
        If Trim(txtUsuario.Text) <> "" And Trim(txtSenha.Text) <> "" Then
            BotaoNovoAlterar(ToolBotoes, Frame)
            txtUsuario.Focus()
        Else
            MsgBox("Configuração não encontrada para alteração!", vbInformation)
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' Discards any edits by reloading the stored record, or by clearing the fields when none
        ' is stored.
        Dim config As ViaRapidaConfig = objViaRapidaApi.CarregarConfiguracao()

        If Not IsNothing(config) Then
            Carregar(config)
        Else
            Limpar()
        End If

        Call BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        If (Not ValidarCampos()) Then
            Exit Sub
        End If

        Dim config As ViaRapidaConfig = CarregarObj()
        Dim result As Integer = objViaRapidaApi.SalvarConfiguracao(config)

        ' Any positive count from SalvarConfiguracao counts as success; zero or less shows the
        ' error.
        If result > 0 Then
            MsgBox("Configuração salva com sucesso!", vbInformation)
            ' Reloads after a save so the controls, including txtID, hold what was actually
            ' stored.
            Dim viaRapidaConfig As ViaRapidaConfig = objViaRapidaApi.CarregarConfiguracao()

            If Not IsNothing(viaRapidaConfig) Then
                Carregar(viaRapidaConfig)
            End If
        Else
            MsgBox("Erro ao salvar configuração!", vbCritical)
        End If

        Call BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If Trim(txtUsuario.Text) <> "" And Trim(txtSenha.Text) <> "" Then
            If (MsgBox("Confirma exclusão da configuração?", vbYesNo) = vbYes) Then
                ' No id is passed, so the call depends only on the data layer and not on txtID.
                Dim result As Integer = objViaRapidaApi.SetDataExclusao()

                If result > 0 Then
                    MsgBox("Configuração excluída com sucesso!", vbInformation)
                    Limpar()
                Else
                    MsgBox("Erro ao excluir configuração!", vbCritical)
                End If
            End If
            ' Runs whether or not the user confirmed; only the not-found branch skips it.
            Call BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Configuração não encontrada para exclusão!")
        End If
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' The one-configuration rule is checked against the store, not the fields, so stale text
        ' on screen cannot bypass it.
        Dim config As ViaRapidaConfig = objViaRapidaApi.CarregarConfiguracao()

        If Not IsNothing(config) Then
            MsgBox("É permitida somente uma configuração salva, exclua a atual antes!", vbInformation)
            Exit Sub
        End If

        BotaoNovoAlterar(ToolBotoes, Frame)
        txtUsuario.Focus()
    End Sub
End Class
