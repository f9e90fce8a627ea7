''' <summary>
''' Form that edits the saved web connection records through objConfiguracaoWeb. The toolbar state
''' is set by CadSis helpers, and Status tracks the pending save mode.
''' </summary>
Public Class FrmConfiguracaoWeb
    Protected objConfiguracaoWeb As New dbConfiguracaoWeb
    ''' <summary>
    ''' Status is "N" while a new record is being entered, "A" while one is being edited, and ""
    ''' after Cancel. Only "N" changes how a save behaves.
    ''' </summary>
    Dim Status As String = ""
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        ' The form is cleared before the toolbar is switched to edit mode, so the new record never
        ' keeps the fields of the one shown before.
        objConfiguracaoWeb.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtNome.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            ' An empty system code stops the save before any record lookup or write takes place.
            If TxtVersao.Text = "" Then
                MsgBox("Código do Sistema Inválido!")
                Exit Sub
            End If

            With objConfiguracaoWeb
                ' The duplicate-name check runs only for new records. In edit mode Gravar is
                ' called directly with the current name.
                If Status = "N" Then
                    If .VerificaChave(TxtNome.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' Gravar receives the password after it has passed through Crypt. Every other
                ' field is passed exactly as typed.
                .Gravar(TxtNome.Text, Txthost_name.Text, TxtDataBase.Text, TxtPorta.Text, TxtUsuario.Text, Crypt(TxtSenha.Text), TxtVersao.Text, TxtSite.Text)
                CadSis.BotaoInicio(ToolBotoes, Frame)
            End With
        Catch x As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & x.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click

        ' An empty name means no record is loaded, so edit mode is refused.
        If TxtNome.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If

    End Sub
    Sub Carregar()
        Try
            Dim num As Integer
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            ' Otherwise the value in cell 0 of that row is the key passed to Carregar.
            num = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If num > -1 Then
                With objConfiguracaoWeb
                    .Carregar(DtGrid.Rows(num).Cells(0).Value)
                End With
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click

        If TxtNome.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                ' The record is deleted by name, which is the same key the duplicate check uses.
                objConfiguracaoWeb.DeletaRegistro(TxtNome.Text)
                objConfiguracaoWeb.limpar()
            End If
            ' The toolbar returns to its initial state whether or not the user confirmed the
            ' deletion.
            CadSis.BotaoInicio(ToolBotoes, Frame)

        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If

    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objConfiguracaoWeb.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Handles BtPrimeiro clicks and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objConfiguracaoWeb.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Handles BtUltimo clicks and moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objConfiguracaoWeb.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Handles BtAnterior clicks. The current name is the reference point, so nothing happens when
    ''' no record is loaded.
    ''' </summary>
    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtNome.Text <> "" Then
            objConfiguracaoWeb.MoveAnterior(TxtNome.Text)
        End If
    End Sub

    ''' <summary>
    ''' Handles BtProximo clicks and moves to the record after the current name.
    ''' </summary>
    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtNome.Text <> "" Then
            objConfiguracaoWeb.MoveProximo(TxtNome.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Grid columns are cleared each time the panel opens, so AlimentaGrid builds them
            ' again on the next search.
            DtGrid.Columns.Clear()
            ' The panel is moved over Frame, at left 3 and top 30, before it is shown.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)

            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        objConfiguracaoWeb.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' The double-clicked row is loaded first, and then the panel is hidden and the toolbar is
        ' reset.
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmConfiguracaoWeb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objConfiguracaoWeb.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub Label40_Click(sender As Object, e As EventArgs) Handles Label40.Click
        MsgBox("coloque o nome como notaeletronica para configuração do sistema nota fiscal serviços online!", MsgBoxStyle.Information)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The test uses the password exactly as typed, not encrypted. An empty return value means
        ' success, and any other return value gets no message here.
        Dim Comando As String = ConectaInternet(Txthost_name.Text, Me.TxtUsuario.Text, Me.TxtSenha.Text, Me.TxtDataBase.Text, Me.TxtPorta.Text)
        If Comando = "" Then
            MsgBox("Conexão concluida com sucesso!")
        End If

    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            ' Pressing Enter in the search box runs the same search as the Consultar button.
            Case Keys.Enter
                Me.Button1.PerformClick()
        End Select
    End Sub
End Class
