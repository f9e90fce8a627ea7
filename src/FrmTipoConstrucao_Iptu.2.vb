''' <summary>
''' Maintains property-tax construction-type records, each keyed by exercise year, code and point,
''' and passes all storage, navigation, deletion and grid filling to the objTipoConstrucao_Iptu
''' instance. The Status field carries the mode from BtNovo or BtAlterar to BtSalvar, where only "N"
''' triggers a duplicate-key check before Gravar. Navigation, deletion and saving read the key back
''' from the three text boxes, so an empty exercise box is treated as no record loaded. A search
''' panel is opened by BtPesquisar, filled by Button1 and closed by a grid double-click that loads
''' the selected row through Carregar.
''' </summary>
Public Class FrmTipoConstrucao_Iptu

    Protected objTipoConstrucao_Iptu As New dbTipoConstrucao_Iptu
    ''' <summary>
    ''' Set to "N" by BtNovo, "A" by BtAlterar and "" by BtCancela; BtSalvar tests only for "N".
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objTipoConstrucao_Iptu.limpar()
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' The current year is converted implicitly to text, so a new record starts with this year
        ' as its exercise.
        TxtExercicio.Text = Year(Now)
        TxtExercicio.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' The key fields are checked in the order exercise, code, point; the first empty one
            ' gets focus and the save stops. The description and value fields are not checked
            ' here.
            If TxtExercicio.Text = "" Then
                MsgBox("Exercício Inválido!", MsgBoxStyle.Critical) : TxtExercicio.Focus()
                Exit Sub
            End If
            If TxtCodigo.Text = "" Then
                MsgBox("Código Inválido!", MsgBoxStyle.Critical) : TxtCodigo.Focus()
                Exit Sub
            End If
            If TxtPonto.Text = "" Then
                MsgBox("Ponto Inválido!", MsgBoxStyle.Critical) : TxtPonto.Focus()
                Exit Sub
            End If
            With objTipoConstrucao_Iptu
                If Status = "N" Then
                    ' A result above zero means the key already exists. Because this runs only in
                    ' new mode, saving in edit mode is not rejected by this check.
                    If .VerificaChave(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text), CInt(TxtPonto.Text)) > 0 Then
                        MsgBox("Registro Duplicado!") : Exit Sub
                    End If
                End If
                ' CInt and CDec throw on text they cannot convert, and the Catch below reports
                ' that with the exception message.
                .Gravar(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text), TxtDescricao.Text, CInt(TxtPonto.Text), TxtDescricao_Ponto.Text, CDec(TxtValor_Predial.Text))
                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                Call CadSis.BotaoInicio(ToolBotoes, Frame)
                objTipoConstrucao_Iptu.limpar()
            End With
        Catch ex As Exception
            ' Any exception from conversion, VerificaChave or Gravar ends here, so later steps
            ' such as the toolbar reset do not run.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Sub Carregar()
        Dim Row As Integer
        Try
            ' GetFirstRow with the Selected state returns the index of the first selected row, or
            ' -1 when no row is selected, in which case nothing is loaded.
            Row = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Row > -1 Then
                ' Cells 0, 1 and 3 are passed in the same order as the key arguments elsewhere,
                ' and cell 2 is not used. Val reads a leading number from the cell text, so
                ' "12abc" becomes 12.
                objTipoConstrucao_Iptu.Carregar(CInt(Val(DtGrid.Rows(Row).Cells(0).Value)), CInt(Val(DtGrid.Rows(Row).Cells(1).Value)), CInt(Val(DtGrid.Rows(Row).Cells(3).Value)))

            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Contoso Sistemas")
        End Try
    End Sub


    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The record to delete is identified by the key currently shown in the three text
                ' boxes.
                objTipoConstrucao_Iptu.DeletaRegistro(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text), CInt(TxtPonto.Text))
                objTipoConstrucao_Iptu.limpar()
            End If
            ' The toolbar is reset whether or not the user confirmed the deletion.
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objTipoConstrucao_Iptu.limpar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This handler is wired to BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objTipoConstrucao_Iptu.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objTipoConstrucao_Iptu.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text <> "" Then
            ' The current key is the reference point for the move, so with no record loaded the
            ' button does nothing.
            objTipoConstrucao_Iptu.moveanterior(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text), CInt(TxtPonto.Text))
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text <> "" Then
            objTipoConstrucao_Iptu.moveproximo(CInt(TxtExercicio.Text), CInt(TxtCodigo.Text), CInt(TxtPonto.Text))
        End If
    End Sub


    Private Sub BtPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' Opening the panel clears the grid columns, places the panel at left 3, top 30 and fills
        ' the search exercise with the current year. A second click closes the panel.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            TxtConsExerc.Text = Year(Now)
            Call CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtConsExerc.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If
        ' The search mode is passed as a string: CStr gives "True" when searching by code and
        ' "False" otherwise.
        objTipoConstrucao_Iptu.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked), CInt((TxtConsExerc.Text)))
    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        ' SoNumeros returns 0 for a key it rejects, and setting Handled stops that character. The
        ' same filter is used on the exercise, point, value and search-exercise boxes.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected row, resets the toolbar and hides the search panel, in that order.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Call Carregar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtValor_Predial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_Predial.TextChanged
        ' Runs TextBoxMoedaDecimal on the value box after every text change.
        Call TextBoxMoedaDecimal(TxtValor_Predial)
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmTipoConstrucao_Iptu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clears the record state and sets the initial toolbar before the form is first used.
        objTipoConstrucao_Iptu.limpar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtPonto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPonto.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_Predial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_Predial.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' Text such as "15" selects search by code and "casa" selects search by description.
            ' Empty text leaves the current choice as it is.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Pressing Enter runs the same path as clicking Button1, including its
                ' empty-exercise check.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtCodigo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCodigo.TextChanged

    End Sub
End Class
