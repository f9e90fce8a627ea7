Public Class FrmViaRapidaApiConfig
    ''' <summary>
    ''' The one data-access object that every handler below uses, so loading, saving and deleting
    ''' all go through the same dbViaRapidaApi instance.
    ''' </summary>
    Protected objViaRapidaApi As New dbViaRapidaApi

    Private Sub FrmViaRapidaApiConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Fields are filled only when a stored configuration exists; either way the toolbar is
        ' then put back in its initial state.
        Dim configRes = objViaRapidaApi.CarregarConfiguracao
        If Not IsNothing(configRes) Then Carregar(configRes)
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Public Sub Carregar(config As dbViaRapidaApiMap.ViaRapidaConfig)
        ' Copies each stored value into its textbox; txtID keeps the stored id so that CarregarObj
        ' can send it back on save.
        txtID.Text = config.id
        txtUsuario.Text = config.usuario
        txtSenha.Text = config.senha
        txtUrlToken.Text = config.url_token
        txtUrlInscricao.Text = config.url_inscricao
        txtUrlConsulta.Text = config.url_consulta
        txtUrlAnalise.Text = config.url_analise

    End Sub

    Public Function CarregarObj() As Object
        Dim obj As New dbViaRapidaApiMap.ViaRapidaConfig()
        With obj
            ' The id comes from the hidden text of txtID, which Limpar resets to "0" rather than
            ' leaving empty.
            .id = txtID.Text
            .usuario = txtUsuario.Text
            .senha = txtSenha.Text
            .url_token = txtUrlToken.Text
            .url_inscricao = txtUrlInscricao.Text
            .url_consulta = txtUrlConsulta.Text
            .url_analise = txtUrlAnalise.Text
            ' The creating user is taken from the logged-in session code in CadSis, not from
            ' anything typed on the form.
            .user_criacao = CadSis.WkCodUsuario
        End With

        Return obj
    End Function

    Public Sub Limpar()

        txtID.Text = "0"
        txtUsuario.Clear()
        txtSenha.Clear()
        txtUrlToken.Clear()
        txtUrlInscricao.Clear()
        txtUrlConsulta.Clear()
        txtUrlAnalise.Clear()
    End Sub

    ''' <summary>
    ''' Checks the required fields in screen order and stops at the first blank one, focusing it;
    ''' because of Trim, a field holding only spaces counts as blank, and txtID is not checked.
    ''' </summary>
    Public Function ValidarCampos() As Boolean
        If Trim(txtUsuario.Text) = "" Then
            MsgBox("Campo obrigatório Usuário em branco!", MsgBoxStyle.Information)
            txtUsuario.Focus()
            Return False
        End If

        If Trim(txtSenha.Text) = "" Then
            MsgBox("Campo obrigatório Senha em branco!", MsgBoxStyle.Information)
            txtSenha.Focus()
            Return False
        End If

        If Trim(txtUrlToken.Text) = "" Then
            MsgBox("Campo obrigatório Url Token em branco!", MsgBoxStyle.Information)
            txtUrlToken.Focus()
            Return False
        End If

        If Trim(txtUrlInscricao.Text) = "" Then
            MsgBox("Campo obrigatório Url Inscricao em branco!", MsgBoxStyle.Information)
            txtUrlInscricao.Focus()
            Return False
        End If

        If Trim(txtUrlConsulta.Text) = "" Then
            MsgBox("Campo obrigatório Url Consulta em branco!", MsgBoxStyle.Information)
            txtUrlConsulta.Focus()
            Return False
        End If

        If Trim(txtUrlAnalise.Text) = "" Then
            MsgBox("Campo obrigatório Url Analise em branco!", MsgBoxStyle.Information)
            txtUrlAnalise.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click


        ' A filled user and password stand in for "a configuration is loaded"; both sides are
        ' evaluated because And is used, not AndAlso.
        If Trim(txtUsuario.Text) <> "" And Trim(txtSenha.Text) <> "" Then
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
            txtUsuario.Focus()
        Else
            MsgBox("Configuração não encontrada para alteração!", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' If nothing is stored, the typed values are cleared.
        Dim configRes = objViaRapidaApi.CarregarConfiguracao
        If Not IsNothing(configRes) Then Carregar(configRes) Else Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        ' Nothing is saved or reset until every required field passes validation, so a failed
        ' check leaves the form in edit mode.
        If ValidarCampos() Then

            Dim objRes = CarregarObj()
            Dim flagInsert = objViaRapidaApi.SalvarConfiguracao(objRes)

            ' A result above zero means success; zero or less shows the error and keeps the typed
            ' values on screen.
            If flagInsert > 0 Then
                MsgBox("Configuração salva com sucesso!", MsgBoxStyle.Information)

                ' Reloads from storage after saving so the form shows what was actually stored,
                ' including its id.
                Dim configRes = objViaRapidaApi.CarregarConfiguracao
                If Not IsNothing(configRes) Then Carregar(configRes)

            Else
                MsgBox("Erro ao salvar configuração!", MsgBoxStyle.Critical)

            End If
            ' Runs after both success and failure, so the toolbar leaves edit mode even when the
            ' save failed.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click

        If Trim(txtUsuario.Text) <> "" And Trim(txtSenha.Text) <> "" Then
            Dim result = MsgBox("Confirma exclusão da configuração?", MsgBoxStyle.YesNo)

            If result = MsgBoxResult.Yes Then
                ' Called with no argument, so it acts on whatever configuration the data layer
                ' holds, not on the id shown in txtID.
                Dim flagUpdate = objViaRapidaApi.SetDataExclusao
                If flagUpdate > 0 Then
                    MsgBox("Configuração excluída com sucesso!", MsgBoxStyle.Information)
                    ' Fields are cleared only when the deletion reports success.
                    Limpar()
                Else
                    MsgBox("Erro ao excluir configuração!", MsgBoxStyle.Critical)
                End If
            End If

            ' Reached whether the user confirmed or declined, so the toolbar always returns to its
            ' initial state.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Configuração não encontrada para exclusão!", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Dim configRes = objViaRapidaApi.CarregarConfiguracao
        ' Only one configuration may exist, so a new one can be started only after the current one
        ' has been deleted.
        If Not IsNothing(configRes) Then
            MsgBox("É permitida somente uma configuração salva, exclua a atual antes!", MsgBoxStyle.Information)
        Else
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
            txtUsuario.Focus()

        End If
    End Sub
End Class
