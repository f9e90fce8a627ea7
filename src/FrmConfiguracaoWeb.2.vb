''' <summary>
''' Maintains web connection configuration records through a toolbar-driven form: new, alter, save,
''' delete, navigate and search. The Status field holds the editing mode, and BtSalvar reads it to
''' decide whether to check for a duplicate name. Record loading, clearing, navigation and
''' persistence are delegated to objConfiguracaoWeb, while CadSis switches the toolbar and frame
''' between the initial, editing and search states. The search panel fills DtGrid from TxtParam, and
''' double-clicking a row loads that record and returns the form to its initial state. The password
''' is passed through CadSis.Crypt before it is saved, but the connection test sends the typed text.
''' </summary>
Public Class FrmConfiguracaoWeb
    Protected objConfiguracaoWeb As New dbConfiguracaoWeb
    ''' <summary>
    ''' "N" is set by BtNovo, "A" by BtAlterar and "" by BtCancela; only "N" triggers the
    ''' duplicate-name check on save.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objConfiguracaoWeb.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtNome.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            ' An empty TxtVersao blocks the save before anything is written.
            If TxtVersao.Text = "" Then
                MsgBox("Código do Sistema Inválido!")
                Exit Sub
            End If
            With objConfiguracaoWeb
                If Status = "N" Then
                    ' The duplicate check runs only for new records: a VerificaChave result above
                    ' zero for the typed name aborts the save. In "A" mode Gravar is called
                    ' without the check.
                    If .VerificaChave(TxtNome.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' The stored password is the CadSis.Crypt output, not the typed text.
                .Gravar(TxtNome.Text, Txthost_name.Text, TxtDataBase.Text, _
                        TxtPorta.Text, TxtUsuario.Text, CadSis.Crypt(TxtSenha.Text), _
                        TxtVersao.Text, TxtSite.Text)
                CadSis.BotaoInicio(ToolBotoes, Frame)
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtNome.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, so nothing is loaded; otherwise cell
            ' 0 of the first selected row is the key passed to Carregar.
            Dim i As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                objConfiguracaoWeb.Carregar(CStr(DtGrid.Rows(i).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtNome.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                ' The record is deleted by TxtNome. If the prompt is declined, nothing is deleted,
                ' but the toolbar still returns to its initial state.
                objConfiguracaoWeb.DeletaRegistro(TxtNome.Text)
                objConfiguracaoWeb.limpar()
            End If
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
    ''' This runs for BtPrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objConfiguracaoWeb.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objConfiguracaoWeb.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Previous and next use the current name as the reference point, so they do nothing while
        ' TxtNome is empty.
        If TxtNome.Text <> "" Then
            objConfiguracaoWeb.MoveAnterior(TxtNome.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtNome.Text <> "" Then
            objConfiguracaoWeb.MoveProximo(TxtNome.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' The columns are cleared when the panel opens so AlimentaGrid rebuilds the grid. A
            ' second click hides the panel and restores the toolbar.
            DtGrid.Columns.Clear()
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
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmConfiguracaoWeb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objConfiguracaoWeb.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            ' Pressing Enter in the search box runs the same search as Button1.
            Case Keys.Enter : Button1.PerformClick()
        End Select
    End Sub

    Private Sub Label40_Click(sender As Object, e As EventArgs) Handles Label40.Click
        MsgBox("coloque o nome como notaeletronica para configuração do sistema nota fiscal serviços online!", MsgBoxStyle.Information)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim data As String = CStr(CadSis.ConectaInternet(Txthost_name.Text, TxtUsuario.Text, TxtSenha.Text, TxtDataBase.Text, TxtPorta.Text))
        ' An empty result from ConectaInternet counts as success; any other result shows no
        ' message here.
        If data = "" Then
            MsgBox("Conexão concluida com sucesso!")
        End If
    End Sub
End Class
