''' <summary>
''' Every handler below shares the one objNfseBoletos instance, which serves both the provider
''' lookups and the slip queries.
''' </summary>
Public Class FrmNfseBoletos
    Protected objNfseBoletos As New dbNfseBoletos
    ''' <summary>
    ''' Filters each key through ValidaTextBox.SoNumeros; when it returns 0, the key is marked
    ''' handled and never reaches the box.
    ''' </summary>
    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim Asc As Short = Strings.Asc(e.KeyChar)
        Asc = ValidaTextBox.SoNumeros(Asc)
        If Asc = 0 Then e.Handled = True
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        ' Pressing Delete in the provider list clears the selection rather than editing the text.
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Calls the data object's two setup methods in this order before the user can start any
    ''' search.
    ''' </summary>
    Private Sub FrmNfseBoletos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objNfseBoletos.AlimentaCadastroFiscal()
        objNfseBoletos.Limpar()
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        Dim Result As String
        ' An empty box is skipped. An empty result from BuscaCadastroFiscal counts as a match. The
        ' typed ID is then pushed into the provider list, which raises SelectedIndexChanged and
        ' writes the value back into this box.
        If TxtCpfCnpj.Text <> "" Then
            Result = objNfseBoletos.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If Result = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                ' Clearing the text fires TextChanged, which resets the provider list before focus
                ' returns here.
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        ' Any exception from assigning SelectedValue to the text is swallowed, leaving the box as
        ' it was.
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        ' The date pickers are only 14 pixels wide, so each works as a drop-down button that
        ' copies its short-format text into the typed date box beside it.
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim Asc As Short = Strings.Asc(e.KeyChar)
        Asc = ValidaTextBox.SoNumeros(Asc)
        If Asc = 0 Then e.Handled = True

        'Formata Data
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And Asc <> 8 And Asc <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text + "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim Asc As Short = Strings.Asc(e.KeyChar)
        Asc = ValidaTextBox.SoNumeros(Asc)
        If Asc = 0 Then e.Handled = True

        'Formata Data
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And Asc <> 8 And Asc <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text + "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtDataIni.LostFocus
        ' Validation runs when focus leaves the box, so an invalid date is caught before the
        ' search reads the text.
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtDataFin.LostFocus
        ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    Private Sub btnBuscarPrestadores_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarPrestadores.Click

        ' A provider ID is required. The date boxes are passed as typed text.
        If TxtCpfCnpj.Text = "" Then
            MsgBox("Falor Selecionar um Prestador!")
            Exit Sub
        End If

        ' The splash form must be shown before SetWaitFormDescription is called here and in
        ' PreencherGrid, and it is closed only after the grid is filled.
        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Try
        Application.DoEvents()
        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Aplicando filtros de exibição...")
        Application.DoEvents()

        Dim ind As Object
        Dim Tabela As New DataTable
        Tabela = objNfseBoletos.SetDataTable(Tabela)

        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Buscando Boletos...")
        Tabela = objNfseBoletos.BuscarEmissores(TxtCpfCnpj.Text, TxtDataIni.Text, TxtDataFin.Text)
        ind = Tabela

        PreencherGrid(grdFiscaliza, grdViewFiscaliza, Tabela)
        Finally
        Application.DoEvents()
        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
        End Try

    End Sub
    ''' <summary>
    ''' Must run while the splash form is open, because it updates the splash description.
    ''' </summary>
    Private Sub PreencherGrid(grid As DevExpress.XtraGrid.GridControl, gv As DevExpress.XtraGrid.Views.Grid.GridView, list As DataTable)
        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Preenchendo o grid...")
        Application.DoEvents()
        grid.DataSource = list
        grid.DataMember = list.ToString

        ' Field names are bound by column position, so they follow the designer's Columns order.
        ' Index 5 is the "Valor" column, and index 11, the Detalhar button, stays unbound.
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
        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Try
        Application.DoEvents()
        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Detalhando boletos...")
        Application.DoEvents()

        Dim Nmr As Integer = 0
        Dim tip As String = ""

        ' Reads the focused row, which is the row whose Detalhar button was clicked.
        Nmr = grdViewFiscaliza.GetFocusedRowCellValue("nossonumero")
        tip = grdViewFiscaliza.GetFocusedRowCellValue("tipo")

        ' A detail is loaded only for a positive nosso número. In either case the splash form is
        ' closed afterwards.
        If Nmr > 0 Then
            If FrameDetalhe.Visible = False Then FrameDetalhe.Visible = True
            objNfseBoletos.CarregaDetalheBoleto(DataGridView2, Nmr, tip)
        End If

        Finally
        Application.DoEvents()
        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
        End Try
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Only hides the panel. The detail grid is next filled when another slip is detailed.
        FrameDetalhe.Visible = False
    End Sub

End Class
