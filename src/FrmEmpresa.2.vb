''' <summary>
''' Maintains company records on a Windows Forms screen. It validates input, switches the toolbar
''' and frame between states through shared helpers, and hands loading, saving, deleting,
''' navigation, combo filling and grid search to the dbEmpresa instance held in objEmpresa. The
''' Status field carries the editing mode between handlers: "N" after Novo, "A" after Alterar,
''' cleared on Cancela. Salvar runs the duplicate-key check only in mode "N". The search panel lists
''' matches in DtGrid, and a double-click loads the selected row by the value in its first cell.
''' </summary>
Public Class FrmEmpresa
    Protected objEmpresa As dbEmpresa = New dbEmpresa
    ''' <summary>
    ''' Editing mode shared across handlers: "N" for a new record, "A" for an edit, empty otherwise;
    ''' only Salvar reads it.
    ''' </summary>
    Dim Status As String = ""
    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        ' Must be set before Salvar runs, because only mode "N" triggers the duplicate-key check.
        Status = "N"
        Call BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Focus()
    End Sub

    Private Sub FrmEmpresa_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Fields are cleared and the UF and street combos filled before the toolbar is put into
        ' its initial state.
        objEmpresa.limpar()
        objEmpresa.AlimentaUF()
        objEmpresa.AlimentaLogradouro()
        Call BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As System.Object, e As System.EventArgs) Handles BtSalvar.Click

        Try

            ' Checks run in order: code, fiscal year, then state and city. The first empty one
            ' shows a message, focuses its control and returns without writing.
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton1)
                TxtCodigo.Focus()
                Exit Sub
            End If

            If TxtExercicio_Corrente.Text = "" Then
                MsgBox("Exercício Corrente Obrigatório!", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton1)
                TxtExercicio_Corrente.Focus()
                Exit Sub
            End If

            ' Either empty combo text fails the check, so a state with no city is rejected.
            If (CmbCidade.Text = "" Or CmbUf.Text = "") Then
                MsgBox("Estado e Cidade Obrigatório!", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton1)
                CmbUf.Focus()
                Exit Sub
            End If
            With objEmpresa
                If Status = "N" Then
                    ' A positive count from VerificaChave means the code already exists. In mode
                    ' "A" this check is skipped, so saving under an existing code goes ahead.
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Código da empresa já cadastrada!", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                End If

                ' UF and city are passed by SelectedValue, the bound key, while the street is
                ' passed as typed text from CmbRua.
                .Gravar(TxtCodigo.Text, TxtNome.Text, CmbRua.Text, TxtNumero.Text, TxtComplemento.Text, _
                        TxtBairro.Text, CmbUf.SelectedValue, CmbCidade.SelectedValue, TxtCep.Text, _
                        TxtTelefones.Text, TxtCnpj.Text, TxtInscricao.Text, TxtExercicio_Corrente.Text, _
                        TxtPrefeito.Text, TxtDocto_Prefeito.Text, TxtVice_Prefeito.Text, TxtDocto_Vice.Text, _
                        TxtResp_Setor.Text, TxtCargo_Resp.Text, TxtResp_Juridico.Text, TxtDocto_Juridico.Text, _
                        TxtResp_Juridico1.Text, TxtDocto_Juridico1.Text, TxtIBGE.Text, TxtPraca_Protesto.Text, _
                        TxtCodigoBP.Text, TxtIbge_Comarca.Text, TxtURLProtesto.Text, TxtUsuarioProtesto.Text, TxtSenhaProtesto.Text)

                MsgBox("Empresa gravada com sucesso!", MsgBoxStyle.Information)
                Call BotaoInicio(ToolBotoes, Frame)
                ' limpar runs only after Gravar returns normally; on an exception the fields keep
                ' their contents for correction.
                .limpar()
            End With
        Catch x As Exception
            ' Any exception from the key check or the write closes the shared connection conn
            ' before the message is shown.
            conn.Close()
            MsgBox("Erro na Gravação!" & vbNewLine & x.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As System.Object, e As System.EventArgs) Handles BtAlterar.Click
        ' An empty code means no record is loaded, so edit mode is refused.
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        Status = "A"
        Call BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub
    Sub Carregar()
        Dim vLinha As Integer = 0
        Try
            ' GetFirstRow returns -1 when no row is selected, which the next check treats as
            ' nothing to load.
            vLinha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If vLinha > -1 Then
                ' Val converts the first cell, so "12" gives 12 and text that does not start with
                ' a number gives 0.
                objEmpresa.Carregar(Val(DtGrid.Rows(vLinha).Cells(0).Value))
            End If
        Catch x As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    Private Sub BtExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objEmpresa.DeletaRegistro(TxtCodigo.Text)
                objEmpresa.limpar()
            End If
            ' The toolbar returns to its initial state whether or not the deletion was confirmed.
            Call BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objEmpresa.limpar()
        Call BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This runs for BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As System.Object, e As System.EventArgs) Handles BtPrimeiro.Click
        objEmpresa.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As System.Object, e As System.EventArgs) Handles BtUltimo.Click
        objEmpresa.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As System.Object, e As System.EventArgs) Handles BtAnterior.Click
        ' Previous and next need a loaded record and pass the fiscal year text along; first and
        ' last need neither.
        If TxtCodigo.Text <> "" Then
            objEmpresa.MoveAnterior(TxtExercicio_Corrente.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As System.Object, e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objEmpresa.MoveProximo(TxtExercicio_Corrente.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click
        ' The same button opens and closes the search panel. Opening clears the grid's columns so
        ' the next search builds them again.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            Call BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            Call BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' OptCodigo.Checked tells AlimentaGrid whether TxtParam is matched as a code or as a
        ' description.
        objEmpresa.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim chrVal As Short

        ' The key's character code goes through SoNumeros. A result of 0 sets Handled, which drops
        ' the keystroke so it never reaches the text box. The code, CNPJ, fiscal year and phone
        ' fields repeat this filter.
        chrVal = Asc(e.KeyChar)
        chrVal = SoNumeros(chrVal)
        If chrVal = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        Call BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub CmbUf_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            ' Refills the city list for the chosen state; any exception here is ignored, so the
            ' previous city list stays.
            objEmpresa.AlimentaCidade(CmbUf.SelectedValue)
        Catch x As Exception

        End Try

    End Sub

    Private Sub CmbRua_TextChanged(sender As System.Object, e As System.EventArgs) Handles CmbRua.TextChanged
        ' Each change of the typed street text refilters the street combo.
        objEmpresa.FiltraCmbRua(CmbRua.Text)
    End Sub

    Private Sub TxtCodigo_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCodigo.TextChanged

    End Sub

    Private Sub TxtCnpj_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCnpj.KeyPress
        Dim chrVal As Short

        chrVal = Asc(e.KeyChar)
        chrVal = SoNumeros(chrVal)
        If chrVal = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtLocalizar_Click(sender As System.Object, e As System.EventArgs) Handles BtLocalizar.Click
        Dim OpenFileDialog1 As New OpenFileDialog()
        OpenFileDialog1.Filter = "All Jpg files|*.jpg"
        OpenFileDialog1.Title = "Abrir Arq. Jpg"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The old image is disposed only after the new one is assigned, so the PictureBox
            ' never shows a disposed image. Loading from a MemoryStream of the file's bytes leaves
            ' the file itself unlocked.
            Dim vAntiga As Image = PBrasao.Image
            PBrasao.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(OpenFileDialog1.FileName)))
            If vAntiga IsNot Nothing Then vAntiga.Dispose()
            PBrasao.SizeMode = PictureBoxSizeMode.Zoom
        End If
    End Sub

    Private Sub TxtExercicio_Corrente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio_Corrente.KeyPress
        Dim chrVal As Short

        chrVal = Asc(e.KeyChar)
        chrVal = SoNumeros(chrVal)
        If chrVal = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTelefones_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTelefones.KeyPress
        Dim chrVal As Short

        chrVal = Asc(e.KeyChar)
        chrVal = SoNumeros(chrVal)
        If chrVal = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtParam.TextChanged
        ' Empty text leaves the option unchanged. For example, "123" selects the code option and
        ' "12a" selects the description option.
        If TxtParam.Text <> "" Then
            If IsNumeric(TxtParam.Text) = False Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                ' Enter in the search box runs the same search as Button1.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub DtGrid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
End Class
