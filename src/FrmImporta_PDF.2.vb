''' <summary>
''' Manages a list of saved PDF entries, filtered by the cadastro and sistema text boxes, through
''' the shared objImportaPDF object. On load it checks CadSis.parametros_inicial_PDF and then
''' objImportaPDF.Conexao, each reporting failure as the string "Erro". The form has two modes. When
''' txtNomeAnterior is empty, saving stores the chosen file path under a new name. When
''' txtNomeAnterior holds a name, saving renames that entry and deleting removes it. BtPesquisarPDF
''' shows or hides the grid panel, and BtAlterar copies a selected grid row into edit mode.
''' </summary>
Public Class FrmImporta_PDF
    ''' <summary>
    ''' Load calls Conexao on this object before the click handlers use it for grid, save, rename
    ''' and delete calls.
    ''' </summary>
    Protected objImportaPDF As New dbImportaPDF
    ''' <summary>
    ''' Clearing txtNomeAnterior also drops edit mode, so the next save or delete treats the form as
    ''' a new entry.
    ''' </summary>
    Private Sub LimparCampos()
        txtNome.Clear()
        txtNomeAnterior.Clear()
        txtCaminho.Clear()
    End Sub
    Private Sub FrmImportaPDF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PainelConsulta.Visible = False
        BtAlterar.Enabled = False
        txtCaminho.Enabled = True
        BtLocalizar.Enabled = True
        txtNomeAnterior.Text = ""
        Dim retorno As String = ""

        ' If the parameter check fails, the connection is never attempted and focus is not moved.
        retorno = CadSis.parametros_inicial_PDF
        If retorno = "Erro" Then
            MsgBox("Erro nos parâmetros de configuração!", MsgBoxStyle.Critical)
        Else
            ' A connection failure only shows a message, and the form stays open and usable.
            retorno = objImportaPDF.Conexao
            If retorno = "Erro" Then
                MsgBox("Erro na conexão!", MsgBoxStyle.Critical)
            End If
            txtCaminho.Focus()
        End If

    End Sub
    Private Sub BtLocalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtLocalizar.Click


        Dim Abrir As New OpenFileDialog
        Abrir.Filter = "PDF File|*.pdf"
        Abrir.Title = "Abrir"
        ' Cancelling the dialog also clears any path chosen earlier.
        If Abrir.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtCaminho.Text = Abrir.FileName()
        Else
            txtCaminho.Text = ""
        End If

    End Sub

    Private Sub BtPesquisarPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisarPDF.Click
        LimparCampos()
        txtCaminho.Enabled = True
        BtLocalizar.Enabled = True
        ' Each click flips the panel. Showing it clears the grid columns and refills the grid for
        ' the current cadastro and sistema. Hiding it returns the buttons and name fields to
        ' new-entry mode.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            objImportaPDF.AlimentaGrid(DtGrid, txtCadastro.Text, txtSistema.Text)
            PainelConsulta.Visible = True
            BtSalvar.Enabled = False
            BtExcluir.Enabled = True
            BtAlterar.Enabled = True
        Else
            BtExcluir.Enabled = False
            BtSalvar.Enabled = True
            BtAlterar.Enabled = False
            txtNomeAnterior.Text = ""
            txtNome.Text = ""
            PainelConsulta.Visible = False
        End If

    End Sub

    Private Sub txtNome_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNome.KeyPress
        Dim protecao As Short
        protecao = Asc(e.KeyChar)
        If protecao = 47 Or protecao = 92 Or protecao = 58 Or protecao = 42 Or protecao = 63 Or protecao = 60 Or protecao = 62 Or protecao = 124 Then
            MsgBox("O nome do arquivo não pode conter nenhum desses caractres: \ / : * ? < > |", MsgBoxStyle.Critical)
            ' A rejected key clears the whole name typed so far, not just that key, and Handled
            ' stops the key from being inserted.
            txtNome.Clear()
            e.Handled = True
        End If
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        If txtCadastro.Text = "" Then
            MsgBox("Informe o cadastro!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If txtNome.Text = "" Then
            MsgBox("Informe o nome do arquivo!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' A path is required only in new mode. In edit mode BtAlterar disables txtCaminho, so it
        ' is expected to be empty.
        If txtCaminho.Text = "" And txtNomeAnterior.Text = "" Then
            MsgBox("Informe o caminho do PDF!", MsgBoxStyle.Critical)
            Exit Sub
        Else

            ' A result below 1 means no entry with this name was found for this cadastro and
            ' sistema. For example, 0 lets the save go ahead, while 1 shows the duplicate message.
            If objImportaPDF.VerificaNome(txtCadastro.Text, txtNome.Text, txtSistema.Text) < 1 Then
                If Not (txtNomeAnterior.Text = "") Then

                    ' Passes both the new name and the original name so the existing entry can be
                    ' renamed.
                    objImportaPDF.Alterar(txtNome.Text, txtNomeAnterior.Text, txtSistema.Text, txtCadastro.Text)
                    LimparCampos()
                Else

                    objImportaPDF.Gravar(txtCaminho.Text, txtSistema.Text, txtCadastro.Text, txtNome.Text)
                    LimparCampos()
                End If

            Else
                MsgBox("Já existe um arquivo salvo com esse nome!", MsgBoxStyle.Critical)
                txtNome.Focus()
                Exit Sub
            End If


            ' Delete is disabled only after a successful save, because the duplicate branch exits
            ' before reaching this line.
            BtExcluir.Enabled = False

        End If
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        ' In edit mode, the entry is deleted by the stored original name in txtNomeAnterior. Otherwise the grid
        ' selection is used.
        If Not (txtNomeAnterior.Text = "") Then
            objImportaPDF.deletaRegistro(txtCadastro.Text, txtNomeAnterior.Text, txtSistema.Text)
            LimparCampos()
            txtCaminho.Enabled = True
            BtLocalizar.Enabled = True
        Else
            ' GetFirstRow returns -1 when no row is selected.
            Dim selectedrowindex As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If selectedrowindex > -1 Then

                ' Column index 2 supplies the name used as the delete key. The grid is then
                ' refilled so the removed row disappears, which the edit-mode branch above does
                ' not do.
                objImportaPDF.deletaRegistro(txtCadastro.Text, DtGrid.Rows(selectedrowindex).Cells(2).Value, txtSistema.Text)
                objImportaPDF.AlimentaGrid(DtGrid, txtCadastro.Text, txtSistema.Text)
            Else
                MsgBox("Selecione um registro para exclusão", MsgBoxStyle.Critical)
            End If
        End If

    End Sub

    Private Sub DtGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellDoubleClick
        ' Uses the first selected row rather than the double-clicked cell's row, and passes cells
        ' 1, 2 and 0 in that order.
        Dim selectedrowindex As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
        If selectedrowindex > -1 Then
            objImportaPDF.Carregar(DtGrid.Rows(selectedrowindex).Cells(1).Value, DtGrid.Rows(selectedrowindex).Cells(2).Value, DtGrid.Rows(selectedrowindex).Cells(0).Value)
        End If
    End Sub
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        BtAlterar.Enabled = False
        BtSalvar.Enabled = True
        LimparCampos()
        Dim selectedrows As DataGridViewSelectedRowCollection = DtGrid.SelectedRows
        Dim rowcount As Integer = selectedrows.Count

        If rowcount >= 1 Then
            If selectedrows.Count = 1 Then
                ' Both fields get the same name. txtNomeAnterior keeps the original so that Salvar
                ' calls Alterar and Excluir deletes by it, even after txtNome is edited.
                txtNome.Text = selectedrows(0).Cells("nome").Value
                txtNomeAnterior.Text = selectedrows(0).Cells("nome").Value
                PainelConsulta.Visible = False
                txtCaminho.Enabled = False
                BtLocalizar.Enabled = False
            Else
                MsgBox("Por favor, selecione somente um registro para alteração")
            End If

        Else
            MsgBox("Por favor, selecione um registro para alteração.")

        End If

    End Sub


    ''' <summary>
    ''' Only the fields, panel and path controls are reset. BtSalvar and BtExcluir keep their
    ''' current enabled state.
    ''' </summary>
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        LimparCampos()
        PainelConsulta.Visible = False
        BtAlterar.Enabled = False
        txtCaminho.Enabled = True
        BtLocalizar.Enabled = True
    End Sub
End Class
