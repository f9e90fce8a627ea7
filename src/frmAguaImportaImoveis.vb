' A form for filtering property records into a grid, choosing a contributor and importing the
' selected rows with values picked from combo boxes. The shared objAguaImportaImoveis object fills
' the grid and combos, tracks row selection and performs the import, so every step works on the
' state it holds. The import handler locks the form while the work runs and unlocks it when done.
Imports DevExpress.XtraGrid.Views.Grid

Public Class FrmAguaImportaImoveis
    ''' <summary>
    ''' The single data object used by every handler, so grid contents and row selection persist
    ''' between the filter, select-all and import actions.
    ''' </summary>
    Protected objAguaImportaImoveis As New dbAguaImportaImoveis
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The four filter texts are passed exactly as typed, empty strings included.
        objAguaImportaImoveis.AlimentaGrid(GridContribuinte, GridView1, TxtCadastroInicial.Text, TxtCadastroFinal.Text, TxtLoteamento.Text, TxtContribuinte.Text)
    End Sub


    Private Sub TxtCadastroInicial_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastroInicial.TextChanged

    End Sub

    Private Sub TxtCadastroInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastroInicial.KeyPress
        ' A return of 0 from SoNumeros marks the key as rejected, and setting Handled keeps that
        ' character out of the box.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCadastroFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastroFinal.TextChanged

    End Sub

    Private Sub TxtCadastroFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtLoteamento_TextChanged(sender As Object, e As EventArgs) Handles TxtLoteamento.TextChanged

    End Sub

    Private Sub TxtLoteamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtLoteamento.KeyPress

    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        ' Emptying the code also clears the shown name, so it never pairs with a missing code.
        If TxtContribuinte.Text = "" Then
            TxtDescricaoContribuinte.Text = ""
        End If
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim Frm As New FrmPesquisaContribuinte

        Dim resposta As DialogResult
        Dim cod As String
        Dim nome As String = ""

        ' Only codContrib decides the outcome, not the dialog result. An empty code just returns
        ' focus to the contributor box.
        resposta = Frm.ShowDialog

        cod = Frm.codContrib
        nome = Frm.nomeContrib

        If cod = Nothing Or cod = "" Then
            TxtContribuinte.Focus()
        Else
            TxtContribuinte.Text = cod
            TxtDescricaoContribuinte.Text = nome
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text = "" Then Exit Sub
        Dim codigo As Integer
        ' Text that fails Integer.TryParse, such as a number too large for Integer, is handled
        ' like an unknown code. It leaves the name empty, which then triggers the warning and
        ' clears the code.
        If Integer.TryParse(TxtContribuinte.Text, codigo) Then
            TxtDescricaoContribuinte.Text = objAguaImportaImoveis.BuscaNomeContribuinte(codigo)
        Else
            TxtDescricaoContribuinte.Text = ""
        End If
        If TxtDescricaoContribuinte.Text = "" Then
            MsgBox("Contribuinte não cadastrado!")
            TxtContribuinte.Text = ""
        End If
    End Sub

    Private Sub ChTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChTodos.CheckedChanged

    End Sub



    Private Sub ChTodos_Click(sender As Object, e As EventArgs) Handles ChTodos.Click
        ' Runs on Click rather than CheckedChanged. Setting Checked in code, as the import handler
        ' does, does not raise Click, so it does not call marcartodos again.
        objAguaImportaImoveis.marcartodos(ChTodos.Checked)

    End Sub



    Private Sub FrmAguaImportaImoveis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Combo sources are loaded once, before the user can pick values for the import.
        objAguaImportaImoveis.AlimentaSetorAgua()
        objAguaImportaImoveis.AlimentaIsencao()
        objAguaImportaImoveis.AlimentaCodigo_Cobranca()
        objAguaImportaImoveis.AlimentaCategoria(CmbCategoria)
    End Sub

    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click
        Dim msg As Integer = 0
        Dim LinhasExcluidas As String = ""

        ' Refresh repaints the loading picture right away, because the import that follows runs on
        ' the UI thread and would otherwise block painting.
        Grupo1.Enabled = False
        Grupo2.Enabled = False
        BtDeletar.Enabled = False
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' A count of zero skips the confirmation and the import and goes straight to re-enabling
        ' the form.
        msg = objAguaImportaImoveis.ContarSelecao()
        If msg = 0 Then
            MsgBox("Nenhum Imóvel selecionado para importação!")
        Else
            If MsgBox("Deseja importar " & msg & " registro(s) para o cadastro de ligação de Agua?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                MsgBox("Operação Cancelada!")
                Grupo1.Enabled = True
                Grupo2.Enabled = True
                BtDeletar.Enabled = True
                PictureCarregando.Visible = False
                PictureCarregando.Refresh()
                Exit Sub
            End If

            ChTodos.Checked = False

            ' Setor, categoria, isenção and cobrança are passed as SelectedValue, while esgoto and
            ' situação are passed as text. Any non-empty string returned is reported as an error.
            LinhasExcluidas = objAguaImportaImoveis.importar(CmbCod_Setor.SelectedValue, CmbEsgoto.Text, CmbCategoria.SelectedValue, CmbSituacao.Text, CmbCodigo_Isencao.SelectedValue, CmbCodigo_Cobranca.SelectedValue)

            If LinhasExcluidas = "" Then
                MsgBox("Importação com sucesso!")
            Else
                MsgBox("Erro na importação!")
            End If


        End If

        ' The zero-selection and finished-import paths both end here. The cancel path restores the
        ' same controls itself before exiting.
        Grupo1.Enabled = True
        Grupo2.Enabled = True
        BtDeletar.Enabled = True
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
    End Sub
End Class
