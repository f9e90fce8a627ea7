''' <summary>
''' Maintains water-anomaly records through one shared objAnormalidade_Agua instance, which does the
''' clearing, code generation, duplicate check, saving, deleting, record navigation and search-grid
''' filling. The Status field carries the edit mode from the New and Alter buttons to Save, where
''' only new records are checked for a duplicate code. The BotaoInicio, BotaoNovoAlterar and
''' BotaoPesquisa helpers switch the toolbar and frame between the idle, editing and search states.
''' Search is a panel opened by BtPesquisar and filled by Button1, and a double-click on a grid row
''' loads that record and closes the panel. Numeric text boxes reject non-digit keys through
''' ValidaTextBox.SoNumeros.
''' </summary>
Public Class FrmAnormalidade_Agua
    Protected objAnormalidade_Agua As New dbAnormalidade_Agua
    ''' <summary>
    ''' "N" is set by BtNovo, "A" by BtAlterar and "" by BtCancela, and BtSalvar runs the duplicate
    ''' check only for "N".
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objAnormalidade_Agua.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' The suggested code is written after limpar and can still be edited, since the box
        ' accepts digit keys.
        TxtCodigo.Text = objAnormalidade_Agua.codigoautomatico
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Code is checked before description, so only the first empty field gets focus and the
            ' save stops there.
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            ElseIf TxtDescricao.Text = "" Then
                MsgBox("Informe a Descrição!", MsgBoxStyle.Critical)
                TxtDescricao.Focus()
                Exit Sub
            Else
                With objAnormalidade_Agua
                    If Status = "N" Then
                        ' VerificaChave returning more than zero counts as an existing key. In "A"
                        ' mode an edited code reaches Gravar unchecked.
                        If .VerificaChave(CInt(TxtCodigo.Text)) > 0 Then
                            MsgBox("Registro Duplicado!")
                            Exit Sub
                        End If
                    End If
                    ' Mid keeps only the first character of the media combo, so "Sim" is passed as
                    ' "S" and an empty combo as "". The numeric boxes are passed as raw text.
                    .Gravar(CInt(TxtCodigo.Text), TxtDescricao.Text, TxtObservacao.Text, TxtInicial.Text, TxtProximo.Text, TxtMaximo.Text, CmbZeraLeitura.Text, Mid(CmbMedia.Text, 1, 1))
                    BotaoInicio(ToolBotoes, Frame)
                End With
            End If
        Catch ex As Exception
            ' Any failure lands here, including CInt overflow when the code is too long for
            ' Integer, such as "99999999999".
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' A loaded record is judged only by a non-empty code box.
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub
    Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            Dim linha As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                ' Val reads the leading number of the first cell, so "12abc" loads record 12.
                objAnormalidade_Agua.Carregar(CInt(Val(DtGrid.Rows(linha).Cells(0).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            Dim Mensag As MsgBoxResult = MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo)
            If Mensag = MsgBoxResult.Yes Then
                ' The delete is keyed on the code box. The form is cleared only after a confirmed
                ' delete, but the toolbar resets either way.
                objAnormalidade_Agua.DeletaRegistro(CInt(TxtCodigo.Text))
                objAnormalidade_Agua.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objAnormalidade_Agua.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objAnormalidade_Agua.MovePrimeiro()
    End Sub
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objAnormalidade_Agua.MoveUltimo()
    End Sub
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            ' Moving back is relative to the current code, so it is skipped when no record is
            ' shown.
            objAnormalidade_Agua.MoveAnterior(CInt(TxtCodigo.Text))
        End If
    End Sub
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objAnormalidade_Agua.MoveProximo(CInt(TxtCodigo.Text))
        End If
    End Sub
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible Then
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        Else
            ' The columns are cleared on each opening so that AlimentaGrid rebuilds the grid from
            ' scratch.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' CStr turns the option state into the string "True" or "False" for AlimentaGrid.
        objAnormalidade_Agua.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub
    Private Sub TxtCodigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key, and setting Handled stops the character from
        ' reaching the box.
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected row, then returns the toolbar to idle and hides the search panel.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub
    Private Sub FrmAnormalidade_Agua_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objAnormalidade_Agua.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub
    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' The search mode follows the text, so "123" selects code and "abc" selects
            ' description. Empty text leaves the choice as it was.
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
                ' Enter runs the same search as the button.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtCodigo_TextChanged(sender As Object, e As EventArgs) Handles TxtCodigo.TextChanged

    End Sub

    Private Sub TxtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtInicial.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        ' Uses the same digit-only filter as the code box.
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtInicial_TextChanged(sender As Object, e As EventArgs) Handles TxtInicial.TextChanged

    End Sub

    Private Sub TxtProximo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtProximo.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtProximo_TextChanged(sender As Object, e As EventArgs) Handles TxtProximo.TextChanged

    End Sub

    Private Sub TxtMaximo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMaximo.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMaximo_TextChanged(sender As Object, e As EventArgs) Handles TxtMaximo.TextChanged

    End Sub
End Class
