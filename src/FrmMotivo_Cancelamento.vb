''' <summary>
''' Keeps the cancellation-reason records by passing storage, navigation and grid filling to one
''' dbMotivo_Cancelamento instance, and toolbar and panel enabling to CadSis. The Status field
''' records whether editing began with Novo ("N") or Alterar ("A"), and the save handler reads it to
''' decide whether to check the code for duplicates. Novo or Alterar opens editing, Salvar validates
''' and writes, and Cancela or Excluir return the toolbar to its starting state. Pesquisar toggles
''' the search panel: typing a parameter picks code or name search, Enter or Consultar fills the
''' grid, and a double-click loads the chosen row and closes the panel.
''' </summary>
Public Class FrmMotivo_Cancelamento
    Protected objMotivo_Cancelamento As New dbMotivo_Cancelamento
    ''' <summary>
    ''' "N" after Novo, "A" after Alterar, and "" at start or after Cancela; only BtSalvar_Click
    ''' reads it.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objMotivo_Cancelamento.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        Me.TxtCodigo.Text = objMotivo_Cancelamento.codigoautomatico()
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As System.Object, e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Both required fields are checked before any data call, so an empty code or
            ' description never reaches Gravar.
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

            With objMotivo_Cancelamento
                ' The duplicate check runs only for new records; in "A" mode Gravar receives the
                ' existing code directly. A count above zero stops without writing.
                If Status = "N" Then
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Registro Duplicado!", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                End If

                .Gravar(TxtCodigo.Text, TxtDescricao.Text, TxtObservacao.Text)
                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                CadSis.BotaoInicio(ToolBotoes, Frame)

                objMotivo_Cancelamento.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As System.Object, e As System.EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!", MsgBoxStyle.OkOnly)
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Sub Carregar()
        Try
            Dim ln As Integer
            ' GetFirstRow returns -1 when no row is selected, so a double-click with nothing
            ' selected loads nothing.
            ln = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If ln > -1 Then
                ' Val reads the leading number of the first cell, so "12" gives 12 and a
                ' non-numeric cell gives 0.
                objMotivo_Cancelamento.Carregar(Val(Me.DtGrid.Rows(ln).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click

        If Not (TxtCodigo.Text = "") Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                objMotivo_Cancelamento.DeletaRegistro(TxtCodigo.Text)
                objMotivo_Cancelamento.limpar()
            End If
            ' The toolbar resets whether the user answers Yes or No.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!", MsgBoxStyle.OkOnly)
        End If

    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objMotivo_Cancelamento.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This handler is wired to BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objMotivo_Cancelamento.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objMotivo_Cancelamento.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' Previous and next need a current code to start from, so the click is ignored while the
        ' code is empty.
        If Not (TxtCodigo.Text = "") Then
            objMotivo_Cancelamento.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If Not (TxtCodigo.Text = "") Then
            objMotivo_Cancelamento.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click
        ' The panel toggles open and closed. Its columns are cleared on opening so the next query
        ' rebuilds them.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 25
            PainelConsulta.Left = 1
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        objMotivo_Cancelamento.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros returns 0 for a rejected key, and marking the event handled keeps that
        ' character out of the code box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmMotivo_Cancelamento_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objMotivo_Cancelamento.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtParam.TextChanged
        ' "12" selects code search and "Taxa" selects name search. Clearing the text keeps the
        ' last choice.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same query as the Consultar button.
                Me.Button1.PerformClick()
        End Select
    End Sub
End Class
