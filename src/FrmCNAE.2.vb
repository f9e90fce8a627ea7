''' <summary>
''' Maintains CNAE records on a form that does all data work through one dbCNAE object. Status and
''' CodigoAntigo hold the edit mode between clicks. New or Alterar unlock the fields and the notes
''' grid. Save checks the input, rejects a code already in use, then writes the record and rewrites
''' its documents. A search panel fills DtGrid, and double-clicking a row loads that record. The
''' toolbar state is switched through BotaoInicio, BotaoNovoAlterar and BotaoPesquisa.
''' </summary>
Public Class FrmCNAE
    ''' <summary>
    ''' Every handler on this form uses this one instance for clearing, loading, navigating, saving
    ''' and deleting.
    ''' </summary>
    Protected objCNAE As New dbCNAE

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' Status "N" makes the next save always run the duplicate-key check.
        Status = "N"
        objCNAE.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        notasGridControl.Enabled = True
        TxtCodigo.Focus()
    End Sub
    ''' <summary>
    ''' Holds "N" for a new record, "A" for an alteration, and "" after Cancel or at start.
    ''' </summary>
    Private Status As String = ""
    ''' <summary>
    ''' Holds the code that was showing when Alterar was pressed, and is passed to Gravar. It is
    ''' reset to "" after a save or a cancel.
    ''' </summary>
    Private CodigoAntigo As String = ""
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If
            If TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", MsgBoxStyle.Critical)
                TxtDescricao.Focus()
                Exit Sub
            End If
            With objCNAE
                ' When altering, the key check runs only if the code was changed. For example,
                ' editing "100" into "200" checks "200", but saving "100" unchanged skips the
                ' check.
                If Status = "N" Or (CodigoAntigo <> "" And CodigoAntigo <> TxtCodigo.Text) Then
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Código já Cadastrado!!")
                        Exit Sub
                    End If
                End If

                ' The record is written first. Then the document rows under the current code are
                ' deleted and written again, so saving twice does not duplicate them.
                .Gravar(TxtCodigo.Text, TxtDescricao.Text, CodigoAntigo)
                .DeletaRegistroDocumentos(TxtCodigo.Text)
                .GravarRegistrosDocumentos(TxtCodigo.Text)
                If Status = "N" Then
                    MsgBox("CNAE cadastrado com sucesso!", MsgBoxStyle.Information)
                Else
                    MsgBox("CNAE alterado com sucesso!", MsgBoxStyle.Information)
                End If

                BotaoInicio(ToolBotoes, Frame)
                objCNAE.Limpar()
                CodigoAntigo = ""
                notasGridControl.Enabled = False
            End With
        Catch ex As Exception
            ' Any failure shows the message but leaves the form in edit mode, so the user can
            ' correct the fields and save again.
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            ' Remembers the original key so a changed code can be checked and passed to Gravar.
            CodigoAntigo = TxtCodigo.Text
            BotaoNovoAlterar(ToolBotoes, Frame)
            notasGridControl.Enabled = True
        End If
    End Sub
    Sub Carregar()
        Try
            Dim linhaSelecionada As Integer
            ' GetFirstRow gives the lowest selected row index, or -1 when no row is selected. In
            ' that case nothing is loaded.
            linhaSelecionada = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linhaSelecionada > -1 Then
                objCNAE.Carregar(DtGrid.Rows(linhaSelecionada).Cells(0).Value)
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objCNAE.DeletaRegistro(TxtCodigo.Text)
                objCNAE.Limpar()
            End If
            ' The toolbar returns to its start state whether or not the deletion was confirmed.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        notasGridControl.Enabled = False
        Status = ""
        CodigoAntigo = ""
        objCNAE.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCNAE.MovePrimeiro()
    End Sub
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCNAE.MoveUltimo()
    End Sub
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Moving backward or forward needs the current code as its anchor, so nothing happens on
        ' an empty form.
        If TxtCodigo.Text <> "" Then objCNAE.MoveAnterior(TxtCodigo.Text)
    End Sub
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then objCNAE.MoveProximo(TxtCodigo.Text)
    End Sub
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' The columns are cleared each time the panel opens, so the next search builds the
            ' grid again.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' OptCodigo.Checked chooses whether TxtParam is matched against the code or the
        ' description.
        objCNAE.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub
    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
    End Sub
    Private Sub DtGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' The selected row is loaded first, and then the panel is hidden and the toolbar is reset.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub
    Private Sub FrmCNAE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objCNAE.Limpar()
        BotaoInicio(ToolBotoes, Frame)
        ' The notes grid is filled once at load. It stays disabled until New or Alterar enables
        ' it.
        objCNAE.ALIMENTA_GRID(notasGridControl, notasGridView)
    End Sub
    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Typing picks the search option automatically: "123" selects code and "abc" selects
        ' description. Empty text leaves the choice unchanged.
        If TxtParam.Text <> "" Then
            If IsNumeric(TxtParam.Text) = False Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub
    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Pressing Enter runs the same search as the button.
                Button1.PerformClick()
        End Select
    End Sub
    Private Sub TxtCodigo_TextChanged(sender As Object, e As EventArgs) Handles TxtCodigo.TextChanged

    End Sub

    Private Sub notasGridControl_Click(sender As Object, e As EventArgs) Handles notasGridControl.Click

    End Sub

    Private Sub notasGridView_CellValueChanging(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles notasGridView.CellValueChanging
        ' A change in the first visible column sends arrow keys that move focus to a neighbouring
        ' row and back. Row 0 has no row above, so it goes down and then up, while other rows go
        ' up and then down. Either way, focus ends on the same row.
        If e.Column.VisibleIndex = 0 Then
            If e.RowHandle = 0 Then
                SendKeys.Send("{DOWN}")
                SendKeys.Send("{UP}")
            Else
                SendKeys.Send("{UP}")
                SendKeys.Send("{DOWN}")
            End If
            Exit Sub
        End If
    End Sub
End Class
