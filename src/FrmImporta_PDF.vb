''' <summary>
''' Lets the user attach PDFs to the record whose keys are in txtSistema and txtCadastro, and list,
''' rename, delete or open them through dbImportaPDF. txtNomeAnterior holds the form's mode: when it
''' is empty, Save inserts the file at txtCaminho under the name in txtNome; when it is filled, Save
''' renames the stored file from that old name to txtNome. Clicking the search button shows or hides
''' the grid panel. While the panel is shown, the delete and rename buttons are enabled and save is
''' disabled. Load must set up the parameters and then the connection before the other handlers can
''' work.
''' </summary>
Public Class FrmImporta_PDF
    ''' <summary>
    ''' A single instance serves every handler; its connection is opened once, in Load.
    ''' </summary>
    Protected objImportaPDF As New dbImportaPDF

    ''' <summary>
    ''' Clearing txtNomeAnterior also puts Save back into insert mode.
    ''' </summary>
    Private Sub LimparCampos()
        txtNome.Clear()
        txtNomeAnterior.Clear()
        txtCaminho.Clear()
    End Sub

    Private Sub FrmImportaPDF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ret As String = ""

        PainelConsulta.Visible = False
        BtAlterar.Enabled = False
        txtCaminho.Enabled = True
        BtLocalizar.Enabled = True
        txtNomeAnterior.Text = ""

        ' The connection is tried only after the parameters load, and both steps report failure by
        ' returning "Erro".
        ret = CadSis.parametros_inicial_PDF()

        If ret = "Erro" Then
            MsgBox("Erro nos parâmetros de configuração!", MsgBoxStyle.Critical)
        Else
            ret = objImportaPDF.Conexao()

            If ret = "Erro" Then
                MsgBox("Erro na conexão!", MsgBoxStyle.Critical)
            End If

            txtCaminho.Focus()
        End If
    End Sub

    Private Sub BtLocalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtLocalizar.Click
        Dim openFilePDF As New OpenFileDialog

        openFilePDF.Filter = "PDF File|*.pdf"
        openFilePDF.Title = "Abrir"

        ' Cancelling the dialog empties the path, so a later insert fails the path check in Save.
        If openFilePDF.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtCaminho.Text = openFilePDF.FileName
        Else
            txtCaminho.Text = ""
        End If
    End Sub

    Private Sub BtPesquisarPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisarPDF.Click
        LimparCampos()

        txtCaminho.Enabled = True
        BtLocalizar.Enabled = True

        ' Showing the panel rebuilds the grid from scratch for the current record; hiding it
        ' clears the name fields, which returns Save to insert mode.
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
        ' The codes are the ASCII values of / \ : * ? < > |, and the whole name is cleared, not
        ' just the rejected character.
        Select Case CShort(Asc(e.KeyChar))
            Case 47, 92, 58, 42, 63, 60, 62, 124
                MsgBox("O nome do arquivo não pode conter nenhum desses caractres: \ / : * ? < > |", MsgBoxStyle.Critical)
                txtNome.Clear()
                e.Handled = True
        End Select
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
        ' A path is needed only when inserting; a rename keeps the stored file, so the path can be
        ' empty.
        If txtCaminho.Text = "" And txtNomeAnterior.Text = "" Then
            MsgBox("Informe o caminho do PDF!", MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' A result below 1 means no file for this record already has the new name; the old name
        ' decides rename versus insert.
        If objImportaPDF.VerificaNome(txtCadastro.Text, txtNome.Text, txtSistema.Text) < 1 Then
            'Se não existir um arquivo salvo com o mesmo nome
            If txtNomeAnterior.Text <> "" Then  'Alterar o arquivo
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

        ' Delete is disabled after any successful save.
        BtExcluir.Enabled = False
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        ' In rename mode the record is deleted by its stored name in txtNomeAnterior.
        If txtNomeAnterior.Text <> "" Then
            objImportaPDF.deletaRegistro(txtCadastro.Text, txtNomeAnterior.Text, txtSistema.Text)
            LimparCampos()
            txtCaminho.Enabled = True
            BtLocalizar.Enabled = True
        Else
            ' GetFirstRow returns -1 when nothing is selected; column 2 holds the file name, and
            ' the grid is reloaded so the deleted row disappears.
            Dim rowValue As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If rowValue > -1 Then
                objImportaPDF.deletaRegistro(txtCadastro.Text, DtGrid.Rows(rowValue).Cells(2).Value, txtSistema.Text)
                objImportaPDF.AlimentaGrid(DtGrid, txtCadastro.Text, txtSistema.Text)
            Else
                MsgBox("Selecione um registro para exclusão", MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    Private Sub DtGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellDoubleClick
        ' Cells 0, 1 and 2 are passed in the order Carregar takes them, so this depends on the
        ' column order the grid was filled with.
        Dim rowvalue As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
        If rowvalue > -1 Then
            objImportaPDF.Carregar(DtGrid.Rows(rowvalue).Cells(1).Value, DtGrid.Rows(rowvalue).Cells(2).Value, DtGrid.Rows(rowvalue).Cells(0).Value)
        End If
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        LimparCampos()

        ' Exactly one selected row is required; its "nome" value goes into both name boxes, which
        ' switches Save to rename mode. Path and browse are disabled because the file itself is
        ' kept.
        Dim AlterarVariasLinhas As DataGridViewSelectedRowCollection = DtGrid.SelectedRows
        Dim Alterar As Integer = AlterarVariasLinhas.Count()

        If Alterar >= 1 Then
            If AlterarVariasLinhas.Count() = 1 Then

                txtNome.Text = AlterarVariasLinhas(0).Cells("nome").Value
                txtNomeAnterior.Text = AlterarVariasLinhas(0).Cells("nome").Value

                PainelConsulta.Visible = False
                BtAlterar.Enabled = False
                BtSalvar.Enabled = True

                txtCaminho.Enabled = False
                BtLocalizar.Enabled = False

            Else
                MsgBox("Por favor, selecione somente um registro para alteração")
            End If
        Else
            MsgBox("Por favor, selecione um registro para alteração.", MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to insert mode with the grid hidden.
    ''' </summary>
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        LimparCampos()
        PainelConsulta.Visible = False
        BtAlterar.Enabled = False
        BtSalvar.Enabled = True
        BtExcluir.Enabled = False
        txtCaminho.Enabled = True
        BtLocalizar.Enabled = True
    End Sub

End Class
