''' <summary>
''' Maintenance screen for records made of a code, a description and a collection type, with all
''' data work handed to the dbSistema instance in objSistema: loading, saving, deleting, navigating,
''' filling the grid and the combo. The Status field records whether the user started a new record
''' ("N") or an edit ("A"), and only "N" adds a duplicate-code check before saving. Toolbar states
''' are switched through BotaoInicio, BotaoNovoAlterar and BotaoPesquisa. Searching runs from the
''' panel: typing in TxtParam picks the search option, Enter or Button1 fills the grid, and
''' double-clicking a row loads it and closes the panel.
''' </summary>
Public Class FrmSistema
    Protected objSistema As New dbSistema
    Private Status As String = ""

    'Carrega Registro
    Public Sub Carregar()
        Try
            Dim i As Integer
            ' GetFirstRow returns -1 when no row is selected, so nothing loads in that case.
            i = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                ' Val keeps the leading number of the first cell before CInt, e.g. "045" gives 45
                ' and "12abc" gives 12, while text with no leading digits gives 0.
                objSistema.Carregar(CInt(Val(DtGrid.Rows(i).Cells(0).Value)))
            End If
        Catch ex As Exception
            ' Any failure shows the same generic message and the exception is discarded.
            MsgBox("Erro na Consulta, Entre em contato com o suporte!")
        End Try
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        ' The panel closes even when no row was selected and nothing was loaded.
        PainelConsulta.Visible = False
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' Set before clearing so that the next save runs the duplicate-code check.
        Status = "N"
        objSistema.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            With objSistema
                ' Only an exactly empty text is rejected; a code made of spaces passes.
                If TxtCodigo.Text = "" Then
                    MsgBox("Informe a Código!", vbCritical)
                    TxtCodigo.Focus()
                    Exit Sub
                End If

                If TxtDescricao.Text = "" Then
                    MsgBox("Informe a Descrição!", vbCritical)
                    TxtDescricao.Focus()
                    Exit Sub
                End If

                ' With any status other than "N", the save goes straight to Gravar without the key
                ' check.
                If (Status = "N") Then
                    If (.VerificaChave(TxtCodigo.Text) > 0) Then
                        MsgBox("Registro Duplicado!", vbCritical)
                        TxtCodigo.Focus()
                        Exit Sub
                    End If
                End If

                ' SelectedValue is Nothing when the combo has no selection, e.g. after the Delete
                ' key cleared it.
                .Gravar(TxtCodigo.Text, TxtDescricao.Text, CmbTipo_Arrecadacao.SelectedValue)
                MsgBox("Sistema salvo com sucesso!", vbInformation)
                BotaoInicio(ToolBotoes, Frame)
                ' Status keeps its value after saving until New, Alter or Cancel sets it again.
                objSistema.limpar()
                TxtCodigo.Focus()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" + ControlChars.CrLf + ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' An empty code means no record is on screen.
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Old columns are removed each time the panel opens, so the grid stays empty until a
            ' search refills it.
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

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objSistema.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            ' Only a Yes answer deletes, but the toolbar is reset either way.
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objSistema.DeletaRegistro(TxtCodigo.Text)
                objSistema.limpar()
            End If

            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtPrimeiro_Click_1(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objSistema.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objSistema.MoveUltimo()
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        ' Next needs the current code as its reference point, unlike first and last.
        If TxtCodigo.Text <> "" Then
            objSistema.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            objSistema.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    Private Sub FrmTipoArrecadacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objSistema.AlimentaTipoArrecadacao()
        objSistema.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The option is passed as text, "True" for a search by code and "False" otherwise.
        objSistema.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub

    Private Sub CmbTipo_Arrecadacao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbTipo_Arrecadacao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbTipo_Arrecadacao.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key, and Handled then keeps that character out of the
        ' box.
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' "123" selects the code option and "abc" the description option, while emptying the
            ' box leaves the option unchanged.
            If (Not IsNumeric(TxtParam.Text)) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as clicking Button1.
                Button1.PerformClick()
        End Select
    End Sub
End Class
