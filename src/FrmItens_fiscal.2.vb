''' <summary>
''' Maintains fiscal items, each identified by system, tax, item code and fiscal year, through a
''' shared data object that loads, saves, deletes and fills lists. A mode flag set by the New, Alter
''' and Cancel buttons decides whether saving first checks for a duplicate key. The search panel
''' fills the grid through the data object, and double-clicking a row loads that row's key back into
''' the editor. After each action the toolbar and frame are handed to the Botao helpers. Keypress
''' handlers drop keys that ValidaTextBox.SoNumeros rejects.
''' </summary>
Public Class FrmItens_Fiscal
    ''' <summary>
    ''' Every handler reads and writes records only through this one instance, so whatever it holds
    ''' is shared by all of them.
    ''' </summary>
    Protected objItens_Fiscal As dbItens_Fiscal = New dbItens_Fiscal
    ''' <summary>
    ''' "N" means a new record, "A" means alteration and an empty string means idle; saving runs the
    ''' duplicate check only when it is "N".
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objItens_Fiscal.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtExercicio.Focus()
    End Sub

    Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            Dim intLinhaGrid As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If intLinhaGrid > -1 Then

                ' The key is read from grid columns 1, 2, 3 and 0, in that argument order; a cell
                ' that CInt cannot convert throws and ends in the generic message below.
                objItens_Fiscal.Carregar(CInt(DtGrid.Rows(intLinhaGrid).Cells(1).Value), CInt(DtGrid.Rows(intLinhaGrid).Cells(2).Value), CStr(DtGrid.Rows(intLinhaGrid).Cells(3).Value), CInt(DtGrid.Rows(intLinhaGrid).Cells(0).Value))
            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            ' The value and minimum-value boxes are not checked here, so an empty one makes CDec
            ' throw, and the catch shows that exception's message.
            If TxtExercicio.Text = "" Or TxtItem.Text = "" Or TxtDescricao.Text = "" Or CmbTipo_Cobranca.Text = "" Then
                MsgBox("Exercício,Item,Descrição e Tipo de Cobrança Obrigatório!", MsgBoxStyle.Critical)
                Exit Sub
            End If

            With objItens_Fiscal
                If Status = "N" Then
                    ' Any positive result aborts the save, so a new record cannot reuse an
                    ' existing system, tax, item and year key.
                    If .VerificaChave(CInt(CmbSistema.SelectedValue), CInt(CmbTributo.SelectedValue), TxtItem.Text, CInt(TxtExercicio.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' The billing type is passed as SelectedIndex, not SelectedValue, so the stored
                ' number depends on the order of the combo's items.
                .Gravar(CInt(CmbSistema.SelectedValue), CInt(CmbTributo.SelectedValue), TxtItem.Text, TxtDescricao.Text, CDec(TxtValor.Text), TxtObservacao.Text, _
                        CmbTipo_Cobranca.SelectedIndex, CInt(TxtExercicio.Text), CDec(TxtValorPiso.Text))

                MsgBox("Itens gravados com sucesso!", MsgBoxStyle.Information)
                BotaoInicio(ToolBotoes, Frame)
            End With

        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtItem.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            DtGrid.Columns.Clear()
            ' The panel is placed at a fixed offset, and its grid columns were cleared just above
            ' so the next search builds them again.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3

            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtItem.Text <> "" And CmbSistema.Text <> "" And CmbTributo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objItens_Fiscal.DeletaRegistro(CInt(CmbSistema.SelectedValue), CInt(CmbTributo.SelectedValue), TxtItem.Text, CInt(TxtExercicio.Text))
                objItens_Fiscal.limpar()
            End If
            ' The toolbar returns to its start state even when the user answers No.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub FrmItens_Fiscal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objItens_Fiscal.AlimentaSistema()
        objItens_Fiscal.limpar()
        ' The consultation year starts from the current fiscal year held in WkExercicio.
        TxtConsExerc.Text = CStr(WkExercicio)
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objItens_Fiscal.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The code-versus-description choice is sent as the string form of a Boolean, "True" or
        ' "False".
        objItens_Fiscal.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' The record is loaded first, then the toolbar is reset and the panel hidden, so the
        ' editor shows the chosen row.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged
        Try
            ' Any failure, for example a SelectedValue that CInt cannot convert, is ignored and
            ' the tax list is left unchanged.
            objItens_Fiscal.AlimentaTributo(CInt(CmbSistema.SelectedValue))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' SoNumeros returns 0 for a rejected key, and setting Handled discards that keystroke.
        Dim intAscci As Short = CShort(Asc(e.KeyChar))
        intAscci = ValidaTextBox.SoNumeros(intAscci)
        If intAscci = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValor_Invalidated(sender As Object, e As InvalidateEventArgs) Handles TxtValor.Invalidated

    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim intAscci As Short = CShort(Asc(e.KeyChar))
        intAscci = ValidaTextBox.SoNumeros(intAscci)
        If intAscci = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' Picks the search mode from the text: "123" selects code and "abc" selects
            ' description; emptying the box keeps the last choice.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtConsExerc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConsExerc.KeyPress
        Dim intAscci As Short = CShort(Asc(e.KeyChar))
        intAscci = ValidaTextBox.SoNumeros(intAscci)
        If intAscci = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as the button.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtDescricao_TextChanged(sender As Object, e As EventArgs) Handles TxtDescricao.TextChanged

    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged
        ' The value box is formatted by TextBoxMoedaDecimal, while the minimum-value box below
        ' uses TextBoxMoeda.
        TextBoxMoedaDecimal(TxtValor)
    End Sub

    Private Sub TxtValorPiso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorPiso.KeyPress
        Dim intAscci As Short = CShort(Asc(e.KeyChar))
        intAscci = ValidaTextBox.SoNumeros(intAscci)
        If intAscci = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorPiso_TextChanged(sender As Object, e As EventArgs) Handles TxtValorPiso.TextChanged
        TextBoxMoeda(TxtValorPiso)
    End Sub
End Class
