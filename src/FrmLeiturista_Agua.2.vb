''' <summary>
''' Lets the user create, edit, delete, browse and search leiturista records. Every handler passes
''' its data work to one shared dbLeiturista_Agua object. The Status field holds the edit mode, and
''' BtSalvar checks it before writing. BotaoInicio, BotaoNovoAlterar and BotaoPesquisa set the
''' toolbar and frame for each stage. A search panel, opened by BtPesquisar, fills DtGrid from
''' TxtParam, and a double-click on the grid loads the chosen row.
''' </summary>
Public Class FrmLeiturista_Agua
    ''' <summary>
    ''' One helper instance shared by every handler: clearing, key checks, saving, deleting,
    ''' navigation, grid search and combo fills all go through it.
    ''' </summary>
    Protected objLeiturista_Agua As New dbLeiturista_Agua
    ''' <summary>
    ''' Edit mode is "N" after BtNovo, "A" after BtAlterar, and "" at start or after cancel. Only
    ''' "N" makes BtSalvar check for a duplicate code.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objLeiturista_Agua.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' The suggested code comes from codigoautomatico after limpar. The user can still edit it,
        ' but TxtCodigo_KeyPress drops any key that SoNumeros maps to 0.
        TxtCodigo.Text = objLeiturista_Agua.codigoautomatico
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            ' Only code and name are required. Every other field is passed to Gravar as typed,
            ' even when empty.
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            ElseIf TxtNome.Text = "" Then
                MsgBox("Informe o nome!", MsgBoxStyle.Critical)
                TxtNome.Focus()
                Exit Sub
            Else
                With objLeiturista_Agua
                    ' In "A" mode the duplicate check is skipped, so Gravar receives a code that
                    ' already exists. In "N" mode a VerificaChave result above 0 stops the save
                    ' before anything is written.
                    If Status = "N" Then
                        If .VerificaChave(TxtCodigo.Text) > 0 Then
                            MsgBox("Código do Setor ja Cadastrado!")
                            Exit Sub
                        End If
                    End If
                    ' City and UF pass the combos' SelectedValue instead of their text.
                    ' SelectedValue is Nothing when no item is selected.
                    .Gravar(TxtCodigo.Text, TxtNome.Text, TxtCpf.Text, TxtRg.Text, TxtCnpj.Text, CmbRua.Text, TxtNumero.Text, TxtBairro.Text,
                            TxtComplemento.Text, CmbCidade.SelectedValue, CmbUf.SelectedValue, TxtCep.Text, TxtTel_Residencial.Text, TxtTel_Comercial.Text,
                            TxtCelular.Text, TxtNacionalidade.Text, TxtEmail.Text)
                    MsgBox("Leiturista gravado com sucesso!", MsgBoxStyle.Critical)
                    BotaoInicio(ToolBotoes, Frame)
                    objLeiturista_Agua.limpar()
                End With
            End If
        Catch ex As Exception
            ' Exceptions from VerificaChave or Gravar end up here. Because BotaoInicio is never
            ' reached, the form stays in its editing layout.
            MsgBox("Erro na Gravação!" + ControlChars.NewLine + ex.Message)
            Exit Sub
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' An empty code means no record is loaded, so there is nothing to switch into alter mode.
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, hence the guard. Cell 0 is read as
            ' the code through Val, so "12" gives 12 and non-numeric text gives 0.
            Dim tmpRow As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If tmpRow > -1 Then
                objLeiturista_Agua.Carregar(Val(DtGrid.Rows(tmpRow).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
            Exit Sub
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Deletion is keyed on the code currently shown in TxtCodigo. limpar then clears
                ' the form.
                objLeiturista_Agua.DeletaRegistro(TxtCodigo.Text)
                objLeiturista_Agua.limpar()
            End If
            ' The toolbar resets whether the user answered Yes or No.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objLeiturista_Agua.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Wired to BtPrimeiro, so it moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objLeiturista_Agua.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objLeiturista_Agua.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' MoveAnterior and MoveProximo step from the current code, so with no record loaded there
        ' is no anchor and the click does nothing. First and last need no anchor.
        If TxtCodigo.Text <> "" Then
            objLeiturista_Agua.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objLeiturista_Agua.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Opening the panel clears the grid's columns before any search and places the panel
            ' at Left 3, Top 30. A second click hides it and restores the start toolbar.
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

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' OptCodigo.Checked chooses between search by code and search by description.
        ' TxtParam_TextChanged sets it automatically.
        objLeiturista_Agua.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub DtGrid_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentDoubleClick

    End Sub

    Private Sub TxtCodigo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        ' Asc turns the key into its character code, and any key that SoNumeros maps to 0 is
        ' discarded by setting Handled. The same pattern guards CPF, CNPJ and the phone fields.
        Dim Teclas As Short = Asc(e.KeyChar)
        Teclas = SoNumeros(Teclas)
        If Teclas = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected grid row, then returns the toolbar to its start state and hides the
        ' search panel.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub CmbUf_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            ' Refills the city combo for the chosen UF. Any exception is discarded without a
            ' message.
            objLeiturista_Agua.AlimentaCidade(CmbUf.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbRua_TextChanged(sender As Object, e As EventArgs) Handles CmbRua.TextChanged
        ' Runs FiltraCmbRua on every text change of the street combo.
        objLeiturista_Agua.FiltraCmbRua(CmbRua.Text)
    End Sub

    Private Sub TxtCodigo_TextChanged(sender As Object, e As EventArgs) Handles TxtCodigo.TextChanged
    End Sub

    Private Sub TxtCpf_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpf.KeyPress
        Dim Teclas As Short = Asc(e.KeyChar)
        Teclas = SoNumeros(Teclas)
        If Teclas = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCpf_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCpf.TextChanged

    End Sub

    Private Sub TxtCnpj_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCnpj.KeyPress
        Dim Teclas As Short = Asc(e.KeyChar)
        Teclas = SoNumeros(Teclas)
        If Teclas = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmLeiturista_Agua_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clears the form, fills the UF and street combos, then sets the start toolbar.
        objLeiturista_Agua.limpar()
        objLeiturista_Agua.AlimentaUF()
        objLeiturista_Agua.AlimentaLogradouro()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtTel_Residencial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTel_Residencial.KeyPress
        Dim Teclas As Short = Asc(e.KeyChar)
        Teclas = SoNumeros(Teclas)
        If Teclas = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTel_Comercial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTel_Comercial.KeyPress
        Dim Teclas As Short = Asc(e.KeyChar)
        Teclas = SoNumeros(Teclas)
        If Teclas = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCelular_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCelular.KeyPress
        Dim Teclas As Short = Asc(e.KeyChar)
        Teclas = SoNumeros(Teclas)
        If Teclas = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' "123" selects search by code and "Silva" selects search by description. Clearing the
            ' text keeps whichever option was last set.
            If Not IsNumeric(TxtParam.Text) Then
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
