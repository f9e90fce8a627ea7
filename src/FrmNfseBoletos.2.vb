' Lets the user pick a service provider by CPF/CNPJ or from a fiscal-register combo, set a date
' range, and list that provider's boletos in a DevExpress grid, with a detail panel for each
' boleto. The text box and the combo keep each other in step through their change events. The date
' boxes are filled either by date pickers or by typing, with slashes added automatically. All data
' access goes through one shared dbNfseBoletos instance. Both long operations open a splash wait
' form that PreencherGrid writes into and a Finally block closes.
Imports DevExpress.XtraSplashScreen

Public Class FrmNfseBoletos
    ''' <summary>
    ''' One data-access object is shared by every handler. Load must run AlimentaCadastroFiscal on
    ''' it before the combo has any values to select.
    ''' </summary>
    Protected objNfseBoletos As New dbNfseBoletos

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A result of 0 marks the key as rejected, and handling the event stops the character from
        ' reaching the box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub FrmNfseBoletos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objNfseBoletos.AlimentaCadastroFiscal()
        objNfseBoletos.Limpar()
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            'procura o cadastro fiscal pelo cpf digitado
            Dim NomeCadastroFiscal As String = CStr(objNfseBoletos.BuscaCadastroFiscal(TxtCpfCnpj.Text))
            ' An empty lookup result selects the combo entry whose value equals the typed number,
            ' which then rewrites the text box through SelectedIndexChanged. Any non-empty result
            ' is reported as not found, and the box is cleared and refocused.
            If NomeCadastroFiscal = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            ' Clearing the number also clears the combo selection.
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub


    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Keeps the text box in step with the combo. If the conversion throws, the text keeps
            ' its previous value.
            TxtCpfCnpj.Text = CStr(CmbCadFiscal.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        ' Picker changes are copied as text, because the search reads the text box and not the
        ' picker.
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' After two or five characters a slash is appended before the key is inserted, so typing
        ' 1, 2, 0 gives 12/0. Backspace (code 8) is exempt so that deleting does not add the slash
        ' again. Setting SelectionStart past the end puts the caret after the slash.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And Not (KeyAscii = 8) Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' Uses the same slash insertion after the second and fifth characters as the initial date
        ' box.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And Not (KeyAscii = 8) Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    Private Sub btnBuscarPrestadores_Click(sender As Object, e As EventArgs) Handles btnBuscarPrestadores.Click
        ' A provider number is required, and no wait form is opened when it is missing.
        If TxtCpfCnpj.Text = "" Then
            MsgBox("Falor Selecionar um Prestador!")
            Exit Sub
        End If
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Try
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Aplicando filtros de exibição...")
        Application.DoEvents()

        Dim list As Object

        Dim tblMetasFinanceiras As New DataTable
        tblMetasFinanceiras = objNfseBoletos.SetDataTable(tblMetasFinanceiras)

        SplashScreenManager.Default.SetWaitFormDescription("Buscando Boletos...")
        ' The table returned by SetDataTable is replaced here by the search result for the number
        ' and date texts.
        tblMetasFinanceiras = objNfseBoletos.BuscarEmissores(TxtCpfCnpj.Text, TxtDataIni.Text, TxtDataFin.Text)
        list = tblMetasFinanceiras

        PreencherGrid(grdFiscaliza, grdViewFiscaliza, tblMetasFinanceiras)
        Finally
        ' The Finally block closes the wait form even when the search or the grid fill throws.
        Application.DoEvents()
        SplashScreenManager.CloseForm()
        End Try
    End Sub

    Private Sub PreencherGrid(grid As DevExpress.XtraGrid.GridControl, gv As DevExpress.XtraGrid.Views.Grid.GridView, list As DataTable)
        ' Writes to the default wait form, so this must only be called while one is open, as
        ' btnBuscarPrestadores_Click does.
        SplashScreenManager.Default.SetWaitFormDescription("Preenchendo o grid...")
        Application.DoEvents()
        grid.DataSource = list
        grid.DataMember = list.ToString
        ' Columns are bound by position. The grid view needs at least eleven columns in this
        ' order, and each name must match a column of the returned table.
        gv.Columns(0).FieldName = "CpfCnpj"
        gv.Columns(1).FieldName = "RazaoSocial"
        gv.Columns(2).FieldName = "id"
        gv.Columns(3).FieldName = "data_geracao"
        gv.Columns(4).FieldName = "vencimento_guia"
        gv.Columns(5).FieldName = "valor"
        gv.Columns(6).FieldName = "nossonumero"
        gv.Columns(7).FieldName = "tipo"
        gv.Columns(8).FieldName = "ano_competencia"
        gv.Columns(9).FieldName = "mes_competencia"
        gv.Columns(10).FieldName = "data_estorno"

    End Sub

    Private Sub RepositoryItemButtonEdit1_Click(sender As Object, e As EventArgs) Handles RepositoryItemButtonEdit1.Click
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Try
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Detalhando boletos...")
        Application.DoEvents()

        Dim nossonumero As Integer = 0
        Dim tipo As String = ""

        ' Cell values come back as Object and are converted implicitly. Only a positive number
        ' loads the detail; otherwise the panel is left as it is.
        nossonumero = grdViewFiscaliza.GetFocusedRowCellValue("nossonumero")
        tipo = grdViewFiscaliza.GetFocusedRowCellValue("tipo")

        If nossonumero > 0 Then
            If FrameDetalhe.Visible = False Then
                FrameDetalhe.Visible = True
            End If
            objNfseBoletos.CarregaDetalheBoleto(DataGridView2, nossonumero, tipo)
        End If
        Finally
        Application.DoEvents()
        SplashScreenManager.CloseForm()
        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Only hides the detail panel. DataGridView2 keeps its last contents until the next detail
        ' load.
        FrameDetalhe.Visible = False
    End Sub
End Class
