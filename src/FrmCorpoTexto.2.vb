''' <summary>
''' Windows form that creates, alters, deletes and browses text-body records (type, title,
''' observation and text) through a shared dbCorpoTexto instance. The Status field remembers whether
''' the user is creating ("N") or altering ("A"), and BtSalvar uses it to decide whether to check
''' for a duplicate key before calling Gravar. CadSis.BotaoNovoAlterar and CadSis.BotaoInicio switch
''' the toolbar and frame between editing and browsing. Navigation buttons pass the current TxtId to
''' the data object.
''' </summary>
Public Class FrmCorpoTexto
    Protected objCorpoTexto As New dbCorpoTexto
    ''' <summary>
    ''' Holds "N" while creating, "A" while altering and "" otherwise; only BtSalvar reads it.
    ''' </summary>
    Dim Status As String = ""
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objCorpoTexto.limpar()
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        CmbTipo.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try

            ' Type is the only field validated here; an empty type stops the save before anything
            ' is written.
            If CmbTipo.Text = "" Then
                MsgBox("Informe o tipo!", MsgBoxStyle.Critical)
                CmbTipo.Focus()
                Exit Sub
            End If

            With objCorpoTexto

                ' Only new records are checked against existing keys, so an alteration can keep
                ' its own Id without being reported as a duplicate.
                If Status = "N" Then
                    If .VerificaChave(TxtId.Text) > 0 Then
                        MsgBox("Registro Duplicado!", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                End If
                .Gravar(TxtId.Text, CmbTipo.Text, TxtObservacao.Text, TxtTexto.Text, TxtTitulo.Text)
                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)

                Call CadSis.BotaoInicio(ToolBotoes, Frame)

                objCorpoTexto.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtId.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!", MsgBoxStyle.OkOnly)
            Exit Sub
        Else
            Status = "A"
            Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If

    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtId.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' TxtId must hold integer text here, since CInt converts it before the delete.
                objCorpoTexto.DeletaRegistro(CInt(TxtId.Text))
                objCorpoTexto.limpar()
            End If
            ' Runs whether or not the user confirmed, so answering No still returns the toolbar to
            ' its initial state.
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objCorpoTexto.limpar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Runs on BtPrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCorpoTexto.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Runs on BtUltimo, so it moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCorpoTexto.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' With no current Id there is nothing to step from, so the click does nothing; otherwise
        ' the current Id lets the data object find the neighbouring record.
        If TxtId.Text <> "" Then
            objCorpoTexto.MoveAnterior(CInt(TxtId.Text))
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtId.Text <> "" Then
            objCorpoTexto.MoveProximo(CInt(TxtId.Text))
        End If
    End Sub

    Private Sub FrmCorpoTexto_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The form opens cleared and in browse mode, the same state BtCancela returns to.
        objCorpoTexto.limpar()

        Call CadSis.BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        MsgBox("Campo Tipo destina ao tipo de Documento onde será utilizado o texto abaixo, ex: (REQISENTOIPTU - Requerimento de Isenção IPTU)", MsgBoxStyle.Information)
    End Sub
End Class
