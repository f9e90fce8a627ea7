Public Class FrmCorpoTexto
    ''' <summary>
    ''' Every handler works through this one instance; the save passes the control values to Gravar
    ''' as arguments.
    ''' </summary>
    Protected objCorpoTexto As New dbCorpoTexto
    ''' <summary>
    ''' Edit mode: "N" after Novo, "A" after Alterar, and empty at load or after Cancela. Only "N"
    ''' triggers the duplicate check when saving.
    ''' </summary>
    Dim Status As String = ""
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objCorpoTexto.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        CmbTipo.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Type is the only field checked before saving, so the observation, title and body may
            ' be empty.
            If CmbTipo.Text = "" Then
                MsgBox("Informe o tipo!", MsgBoxStyle.Critical)
                CmbTipo.Focus()
                Exit Sub
            End If

            With objCorpoTexto
                If Status = "N" Then
                    ' The duplicate check runs only for new records. A count above zero for the
                    ' hidden id stops the save, while a save in mode "A" goes straight to Gravar.
                    If .VerificaChave(TxtId.Text) > 0 Then
                        MsgBox("Registro Duplicado!", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                End If
                .Gravar(TxtId.Text, CmbTipo.Text, TxtObservacao.Text, TxtTexto.Text, TxtTitulo.Text)
                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                ' The toolbar and panel return to the idle layout only after Gravar succeeds. On
                ' an exception the catch shows the message and the form stays in edit mode, so the
                ' user can retry.
                BotaoInicio(ToolBotoes, Frame)
                objCorpoTexto.limpar()
            End With

        Catch ex As Exception
            MsgBox("Erro na Gravação!" + vbNewLine + ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtId.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtId.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The record is removed by the integer value of the hidden id.
                objCorpoTexto.DeletaRegistro(CInt(TxtId.Text))
                objCorpoTexto.limpar()
            End If
            ' This runs whether or not the user confirmed, so answering No still resets the
            ' toolbar.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objCorpoTexto.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This runs for the first-record button.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCorpoTexto.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' This runs for the last-record button.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCorpoTexto.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Wired to BtAnterior. An empty id means there is no current record to step back from, so
    ''' nothing happens.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtId.Text = "" Then
        Else
            objCorpoTexto.MoveAnterior(CInt(TxtId.Text))
        End If
    End Sub

    ''' <summary>
    ''' Wired to BtProximo. It steps forward from the current id.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtId.Text = "" Then
        Else
            objCorpoTexto.MoveProximo(CInt(TxtId.Text))
        End If
    End Sub

    ''' <summary>
    ''' The form opens in the idle layout, matching the empty Status.
    ''' </summary>
    Private Sub FrmCorpoTexto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objCorpoTexto.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MsgBox("Campo Tipo destina ao tipo de Documento onde será utilizado o texto abaixo, ex: (REQISENTOIPTU - Requerimento de Isenção IPTU)", MsgBoxStyle.Information)
    End Sub
End Class
