''' <summary>
''' Drives a data-entry form for office records, passing every action to the dbEscritorio_Fiscal
''' object held in objEscritorio_Fiscal and letting CadSis set which toolbar buttons and the Frame
''' panel are enabled. Status records the current mode: "N" after New, "A" after Edit, and "" after
''' Cancel, and Save checks it before writing. The search panel, PainelConsulta, is hidden at start.
''' The toolbar button shows or hides it, Consultar fills DtGrid, and a double-click on a row loads
''' that record and returns to the starting button state. Several text boxes accept only keys that
''' ValidaTextBox.SoNumeros does not turn into 0.
''' </summary>
Public Class FrmEscritorio_Fiscal
    Protected objEscritorio_Fiscal As New dbEscritorio_Fiscal
    ''' <summary>
    ''' Mode flag: "N" for new, "A" for edit, "" for idle. Only "N" triggers the duplicate-code
    ''' check in BtSalvar_Click.
    ''' </summary>
    Private Status As String = ""
    ''' <summary>
    ''' The starting sequence is: reset the record object, fill the UF combo, then set the initial
    ''' button state. CmbUf_SelectedIndexChanged fills the city list from the chosen state.
    ''' </summary>
    Private Sub FrmEscritorio_Fiscal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objEscritorio_Fiscal.limpar()
        objEscritorio_Fiscal.AlimentaUF()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub
    ''' <summary>
    ''' The code box is pre-filled with codigoautomatico but can still be edited. That is why Save
    ''' checks the key again while Status is "N".
    ''' </summary>
    Private Sub BtNovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objEscritorio_Fiscal.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Text = objEscritorio_Fiscal.codigoautomatico

        TxtCodigo.Focus()
    End Sub
    ''' <summary>
    ''' Code and name are the only required fields; either one empty stops the save and puts focus
    ''' back on that box. Any exception, including CInt on the code, ends in the "Erro na Gravação"
    ''' message.
    ''' </summary>
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If
            If TxtNome.Text = "" Then
                MsgBox("Informe o nome do escritório!", MsgBoxStyle.Critical)
                TxtNome.Focus()
                Exit Sub
            End If
            With objEscritorio_Fiscal
                If Status = "N" Then
                    ' A count above zero means the code already exists. For example, typing 5 when
                    ' record 5 exists blocks the insert. In mode "A" this check is skipped, so an
                    ' existing code is written again.
                    If .VerificaChave(CInt(TxtCodigo.Text)) > 0 Then
                        MsgBox("Código do Setor ja Cadastrado!")
                        Exit Sub
                    End If
                End If
                .Gravar(Me.TxtCodigo.Text, Me.TxtNome.Text, Me.TxtCpf.Text, Me.TxtRg.Text, Me.TxtCnpj.Text, Me.TxtRua.Text, Me.TxtNumero.Text, Me.TxtBairro.Text, Me.TxtComplemento.Text, Me.CmbCidade.SelectedValue, Me.CmbUf.SelectedValue, Me.TxtCep.Text, Me.TxtTel_Residencial.Text, Me.TxtTel_Comercial.Text, Me.TxtCelular.Text, Me.TxtNacionalidade.Text, Me.TxtEmail.Text, Me.txtSenha.Text)
                MsgBox("Escritório Salvo com sucesso!", MsgBoxStyle.Information)
                CadSis.BotaoInicio(ToolBotoes, Frame)
                objEscritorio_Fiscal.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Editing needs a record loaded, which means a non-empty code box. The fields themselves are
    ''' not reloaded here.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub
    ''' <summary>
    ''' GetFirstRow returns -1 when no row is selected, so nothing is loaded. The key is taken from
    ''' the first cell with Val, which turns a non-numeric value into 0.
    ''' </summary>
    Public Sub Carregar()
        Try
            Dim selectedrowindex As Integer
            selectedrowindex = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If (selectedrowindex > -1) Then
                objEscritorio_Fiscal.Carregar(Val(DtGrid.Rows.Item(selectedrowindex).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    ''' <summary>
    ''' CadSis.BotaoInicio runs whether or not the user confirms. Answering No still leaves edit
    ''' mode.
    ''' </summary>
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objEscritorio_Fiscal.DeletaRegistro(Me.TxtCodigo.Text)
                objEscritorio_Fiscal.limpar()
            End If
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objEscritorio_Fiscal.limpar()

        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub
    ''' <summary>
    ''' This handler is wired to BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objEscritorio_Fiscal.MovePrimeiro()
    End Sub
    ''' <summary>
    ''' Wired to BtUltimo; moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objEscritorio_Fiscal.MoveUltimo()
    End Sub
    ''' <summary>
    ''' Wired to BtAnterior. It steps back from the code currently shown and does nothing when no
    ''' record is loaded.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            objEscritorio_Fiscal.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub
    ''' <summary>
    ''' Wired to BtProximo; steps forward from the current code, with the same empty-code guard.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objEscritorio_Fiscal.MoveProximo(TxtCodigo.Text)
        End If
    End Sub
    ''' <summary>
    ''' Toggles the search panel. Opening it clears the old grid columns and moves the panel from
    ''' its design position (top 379, below the 380-pixel client area) to top 30, over the Frame.
    ''' Closing it restores the initial button state.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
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
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The option is passed as the text "True" or "False": "True" searches by code, "False" by
        ' name.
        objEscritorio_Fiscal.AlimentaGrid(DtGrid, Me.TxtParam.Text, CStr(Me.OptCodigo.Checked))
    End Sub
    Private Sub DtGrid_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentDoubleClick

    End Sub
    ''' <summary>
    ''' SoNumeros returns 0 for a key that is not allowed; setting Handled drops that keystroke. The
    ''' same filter is used for CPF, CNPJ and the three phone boxes, but not for RG.
    ''' </summary>
    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Loads the selected row, resets the buttons and hides the panel, so the user goes straight
    ''' back to the form with the record shown.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Me.Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        Me.PainelConsulta.Visible = False
    End Sub
    Private Sub CmbUf_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            'Preeeche a Combo Cidades qndo a Uf é alterada
            objEscritorio_Fiscal.AlimentaCidade(Me.CmbUf.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCodigo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCodigo.TextChanged

    End Sub

    Private Sub TxtCpf_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpf.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCpf_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCpf.TextChanged

    End Sub

    Private Sub TxtCnpj_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCnpj.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTel_Residencial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTel_Residencial.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTel_Comercial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTel_Comercial.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCelular_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCelular.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Picks the search mode from what was typed: "123" selects Código and "Silva" selects Nome.
    ''' Clearing the box leaves the last choice as it was.
    ''' </summary>
    Private Sub TxtParam_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        If Me.TxtParam.Text <> "" Then
            If Not IsNumeric(Me.TxtParam.Text) Then
                Me.OptDescricao.Checked = True
            Else
                Me.OptCodigo.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter runs the same search as the Consultar button.
    ''' </summary>
    Private Sub TxtParam_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub
End Class
