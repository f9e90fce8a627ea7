Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Public Class FrmCNAE
    ''' <summary>
    ''' Single data object behind the whole form: every button, the search grid and the
    ''' document-type grid go through it, so its state carries across operations.
    ''' </summary>
    Protected objCNAE As New dbCNAE
    ''' <summary>
    ''' Holds "N" after Novo and "A" after Alterar; BtSalvar reads it to choose the duplicate-key
    ''' check and the success message, and only BtCancela resets it to empty.
    ''' </summary>
    Private Status As String = ""
    ''' <summary>
    ''' Code captured when Alterar is pressed, so a save can tell whether the key was edited; it
    ''' stays empty for new records.
    ''' </summary>
    Private CodigoAntigo As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objCNAE.Limpar()
        CadSis.BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        ' The document-type grid is editable only while a record is being created or changed, and
        ' is disabled again on save or cancel.
        notasGridControl.Enabled = True
        TxtCodigo.Focus()
    End Sub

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
                ' The key is checked for every new record, and on an edit only if the code
                ' changed: editing "100" to "200" checks "200", while saving "100" unchanged skips
                ' the check.
                If Status = "N" Or (CodigoAntigo <> "" And CodigoAntigo <> TxtCodigo.Text) Then
                    If .VerificaChave(Me.TxtCodigo.Text) > 0 Then
                        MsgBox("Código já Cadastrado!!")
                        Exit Sub
                    End If
                End If
                ' The old code is passed along so the stored row can be matched even when the code
                ' was edited.
                .Gravar(Me.TxtCodigo.Text, Me.TxtDescricao.Text, CodigoAntigo)
                ' The document links for the code are deleted and then all rewritten from the
                ' grid, replacing the whole set.
                .DeletaRegistroDocumentos(TxtCodigo.Text)
                .GravarRegistrosDocumentos(TxtCodigo.Text)

                If Status = "N" Then
                    MsgBox("CNAE cadastrado com sucesso!", MsgBoxStyle.Information)
                Else
                    MsgBox("CNAE alterado com sucesso!", MsgBoxStyle.Information)
                End If

                CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
                objCNAE.Limpar()
                CodigoAntigo = ""
                notasGridControl.Enabled = False
            End With

        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try


    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CodigoAntigo = TxtCodigo.Text
        CadSis.BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        notasGridControl.Enabled = True
    End Sub

    Sub Carregar()
        Try
            Dim Index As Integer
            ' Takes the first selected row, or -1 when nothing is selected, in which case nothing
            ' is loaded; the key is read from the first cell.
            Index = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Index > -1 Then
                objCNAE.Carregar(CStr(DtGrid.Rows(Index).Cells(0).Value))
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
            ' Buttons return to their initial state whether the user confirmed or declined the
            ' deletion.
            CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        notasGridControl.Enabled = False
        Status = ""
        CodigoAntigo = ""
        objCNAE.Limpar()
        CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    ''' <summary>
    ''' Wired to BtPrimeiro, so it moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCNAE.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Wired to BtUltimo, so it moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCNAE.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Wired to BtAnterior; moving needs the current code as its starting point, so nothing happens
    ''' with an empty code.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            objCNAE.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    ''' <summary>
    ''' Wired to BtProximo; same empty-code rule as moving back.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objCNAE.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Old columns are cleared so each search rebuilds the grid from scratch.
            DtGrid.Columns.Clear()
            ' The panel is placed over the edit frame at show time.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The checked state goes through as "True" when searching by code and "False" when
        ' searching by description.
        Me.objCNAE.AlimentaGrid(DtGrid, Me.TxtParam.Text, CStr(Me.OptCodigo.Checked))
    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress

    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmCNAE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objCNAE.Limpar()
        CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        ' The document-type grid is filled once at load; afterwards it is only enabled or
        ' disabled.
        objCNAE.ALIMENTA_GRID(notasGridControl, notasGridView)
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the typed text: "1234" selects code and "abc" selects
        ' description; clearing the box leaves the last choice.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as the Consultar button.
                Button1.PerformClick()
                Exit Select
        End Select
    End Sub

    Private Sub TxtCodigo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodigo.TextChanged

    End Sub
    Private Sub notasGridControl_Click(sender As Object, e As EventArgs) Handles notasGridControl.Click

    End Sub

    Private Sub notasGridView_CellValueChanging(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles notasGridView.CellValueChanging

        ' Only changes in the first visible column trigger the focus bounce.
        If e.Column.VisibleIndex = 0 Then

            ' Row 0 has no row above it, so focus goes down and back up; every other row goes up
            ' and back down, leaving the row and returning to it while the cell is changing.
            If e.RowHandle = 0 Then
                SendKeys.Send("{DOWN}")
                SendKeys.Send("{UP}")
            Else
                SendKeys.Send("{UP}")
                SendKeys.Send("{DOWN}")
            End If

        End If

    End Sub

End Class
