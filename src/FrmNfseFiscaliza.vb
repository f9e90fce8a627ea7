' Builds a WinForms screen that lists NFS-e providers with how many days each has gone without
' issuing a note, filters that list and prints it as a Stimulsoft report. Data flows from dbNfse
' through BuscarEmissores, which shapes every result into the five-column table made by
' SetDataTable; PreencherGrid then binds it to the grid. The Shown handler loads the full list
' first and also feeds the provider combo, while each search replaces listPrestadores, which is
' what the report prints. The CPF/CNPJ text box and the provider combo keep each other in step
' through their change handlers.
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraRichEdit.Utils
Imports DevExpress.XtraSplashScreen

Public Class FrmNfseFiscaliza

    ''' <summary>
    ''' Data-access object shared by every query on this form.
    ''' </summary>
    Protected dbNfse As New dbNfse
    ''' <summary>
    ''' Table last shown in the grid; the report prints this table, so it reflects the latest search
    ''' or the initial full load.
    ''' </summary>
    Protected listPrestadores As New DataTable
    ''' <summary>
    ''' Unfiltered list loaded once on Shown; the combo is bound to its view, so the combo never
    ''' narrows after a search.
    ''' </summary>
    Protected listTodosPrestadores As New DataTable

    ''' <summary>
    ''' Returns a new table in the SetDataTable layout, one row per provider returned by
    ''' BuscarEmissoresNota, with its last issue date looked up one provider at a time. It updates
    ''' the wait form, so a splash form must already be open when it is called.
    ''' </summary>
    Private Function BuscarEmissores(ByVal prestadorCpfCnpj As String, dataReferencia As DateTime, opcaoSimples As String, status? As Integer)
        SplashScreenManager.Default.SetWaitFormDescription("Buscando prestadores...")
        Application.DoEvents()

        Dim table = CType(dbNfse.BuscarEmissoresNota(prestadorCpfCnpj, dataReferencia, opcaoSimples, status), DataTable)
        Dim list As New DataTable
        list = CType(SetDataTable(list), DataTable)

        If table.Rows.Count > 0 Then
            Dim emitidos? As Integer = 0,
                cancelados? As Integer = 0,
                sistemaAntigo? As Integer = 0,
                todos? As Integer = 0
            Dim dias As Integer = 0
            Dim dataUltimaEmissao As Date = Nothing
            Dim diasSemEmitir As Integer = 0
            Dim dtData As Date? = Nothing
            For Each dr As DataRow In table.Rows
                'ver se tem nota feita
                'pegar data da última emissão
                dataUltimaEmissao = dbNfse.BuscarDataUltimaEmissao(dr("PrestadorCpfCnpj"), dataReferencia)
                'popular data gridview 
                diasSemEmitir = DateDiff(DateInterval.Day, dataUltimaEmissao, dataReferencia)

                ' Providers without a cancellation date keep DataEncerramento null, and the
                ' active/closed filters rely on that null test.
                If Not IsDBNull(dr("data_cancelamento")) Then
                    dtData = CType(dr("data_cancelamento"), Date?)
                Else
                    dtData = Nothing
                End If

                list.Rows.Add(dr("PrestadorCpfCnpj").ToString, dr("RazaoSocial").ToString, dataUltimaEmissao, diasSemEmitir, dtData)
            Next
        End If

        ' Sorts only the default view, which is what the grid and combo display.
        list.DefaultView.Sort = "RazaoSocial"

        Return list

    End Function

    ''' <summary>
    ''' Binds the table and maps the first five grid columns by position, so the grid view must
    ''' define at least five columns in the same order as SetDataTable.
    ''' </summary>
    Private Sub PreencherGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal list As DataTable)
        SplashScreenManager.Default.SetWaitFormDescription("Preenchendo o grid...")
        Application.DoEvents()
        grid.DataSource = list
        grid.DataMember = list.ToString
        gv.Columns(0).FieldName = "CpfCnpj"
        gv.Columns(1).FieldName = "RazaoSocial"
        gv.Columns(2).FieldName = "UltimaEmissao"
        gv.Columns(3).FieldName = "DiasSemEmitir"
        gv.Columns(4).FieldName = "DataEncerramento"

        ' Count padded to three digits, e.g. 7 shows "007"; counts of 1000 or more are shown as
        ' they are.
        lblTotalPrestadores.Text = list.Rows.Count.ToString.PadLeft(3, "0")
    End Sub
    ''' <summary>
    ''' Adds the five result columns to the given table and returns that same table; adding them
    ''' again to a table that already has them throws.
    ''' </summary>
    Private Function SetDataTable(ByVal dataTable As DataTable)
        dataTable.Columns.Add("CpfCnpj", GetType(String))
        dataTable.Columns.Add("RazaoSocial", GetType(String))
        dataTable.Columns.Add("UltimaEmissao", GetType(Date))
        dataTable.Columns.Add("DiasSemEmitir", GetType(Integer))
        dataTable.Columns.Add("DataEncerramento", GetType(Date))
        Return dataTable
    End Function
    ''' <summary>
    ''' Runs the query matching the chosen radio option, then narrows the result in memory before
    ''' binding it.
    ''' </summary>
    Private Sub btnBuscarPrestadores_Click(sender As Object, e As EventArgs) Handles btnBuscarPrestadores.Click
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Application.DoEvents()

        SplashScreenManager.Default.SetWaitFormDescription("Aplicando filtros de exibição...")
        Application.DoEvents()

        Dim prestadores As New DataTable
        prestadores = CType(SetDataTable(prestadores), DataTable)
        ' Boleto passes status 0, Simples passes option "S" with no status, and every other choice
        ' queries with neither.
        If radBoleto.Checked = True Then
            prestadores = CType(BuscarEmissores(txtPrestadorCpfCnpj.Text, dtpDataReferencia.Value, "", 0), DataTable)
        ElseIf radSimples.Checked = True Then
            prestadores = CType(BuscarEmissores(txtPrestadorCpfCnpj.Text, dtpDataReferencia.Value, "S", Nothing), DataTable)
        Else
            prestadores = CType(BuscarEmissores(txtPrestadorCpfCnpj.Text, dtpDataReferencia.Value, "", Nothing), DataTable)
        End If

        If prestadores.Rows.Count > 0 Then
            If radAtivas.Checked Then
                ' CopyToDataTable throws when no row matches, so the catch turns an empty match
                ' into an empty table that keeps its columns.
                Try
                    prestadores = (From x In prestadores
                                   Where IsDBNull(x("DataEncerramento"))).CopyToDataTable
                Catch ex As Exception
                    prestadores.Clear()
                End Try
            End If

            If radEncerradas.Checked Then
                Try
                    prestadores = (From x In prestadores
                                   Where Not IsDBNull(x("DataEncerramento"))).CopyToDataTable
                Catch ex As Exception
                    prestadores.Clear()
                End Try
            End If

            If radNotas.Checked Then
                Try
                    prestadores = (From x In prestadores
                                   Where x("DiasSemEmitir") >= 30).CopyToDataTable
                Catch ex As Exception
                    prestadores.Clear()
                End Try
            End If

        End If
        ' Any open totals panel belonged to the previous list, so it is hidden.
        pnlDetTotais.Visible = False
        listPrestadores = prestadores
        PreencherGrid(grdFiscaliza, grdViewFiscaliza, prestadores)
        Application.DoEvents()
        SplashScreenManager.CloseForm()
    End Sub

    ''' <summary>
    ''' Grid button handler: shows four note totals for the focused provider at the reference date
    ''' and their sum.
    ''' </summary>
    Private Sub RepositoryItemButtonEdit1_Click(sender As Object, e As EventArgs) Handles RepositoryItemButtonEdit1.Click
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Buscando totais...")
        Application.DoEvents()

        lblPrestadorDetalhes.Text = grdViewFiscaliza.GetFocusedRowCellValue("RazaoSocial")
        pnlDetTotais.Visible = True
        ' The last argument selects the note status; the trailing comments give each code's
        ' meaning.
        Dim Faturadas As Integer = dbNfse.BuscarTotaisNfs(grdViewFiscaliza.GetFocusedRowCellValue("CpfCnpj"), dtpDataReferencia.Value, 3) 'FATURADA
        Dim Canceladas As Integer = dbNfse.BuscarTotaisNfs(grdViewFiscaliza.GetFocusedRowCellValue("CpfCnpj"), dtpDataReferencia.Value, 1) 'CANCELADA
        Dim Abertas As Integer = dbNfse.BuscarTotaisNfs(grdViewFiscaliza.GetFocusedRowCellValue("CpfCnpj"), dtpDataReferencia.Value, 0) 'ABERTA
        Dim SistAntigo As Integer = dbNfse.BuscarTotaisNfs(grdViewFiscaliza.GetFocusedRowCellValue("CpfCnpj"), dtpDataReferencia.Value, Nothing) 'TODOS
        ' The "#,###" format writes zero as an empty string, so padding shows "000"; larger values
        ' use the culture's group separator, e.g. 1234 becomes "1.234" or "1,234".
        lblFaturadas.Text = Faturadas.ToString("#,###").PadLeft(3, "0")
        lblCanceladas.Text = Canceladas.ToString("#,###").PadLeft(3, "0")
        lblAbertas.Text = Abertas.ToString("#,###").PadLeft(3, "0")
        lblSistemaAntigo.Text = SistAntigo.ToString("#,###").PadLeft(3, "0")
        lblEmitidas.Text = (Faturadas + Canceladas + Abertas + SistAntigo).ToString("#,###").PadLeft(3, "0")

        Application.DoEvents()
        SplashScreenManager.CloseForm()
    End Sub
    ''' <summary>
    ''' Loads every provider with no filter so the grid and the combo start full.
    ''' </summary>
    Private Sub FrmNfseFiscaliza_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Application.DoEvents()

        listTodosPrestadores = CType(SetDataTable(listTodosPrestadores), DataTable)
        listTodosPrestadores = CType(BuscarEmissores(txtPrestadorCpfCnpj.Text, dtpDataReferencia.Value, "", Nothing), DataTable)
        PreencherGrid(grdFiscaliza, grdViewFiscaliza, listTodosPrestadores)
        PreencherCboEmissores(listTodosPrestadores)
        SetDataTable(listPrestadores)
        ' Both fields now point to the same table until a search replaces listPrestadores.
        listPrestadores = listTodosPrestadores
        pnlDetTotais.Visible = False

        Application.DoEvents()
        SplashScreenManager.CloseForm()
    End Sub


    ''' <summary>
    ''' Binding to the default view lists providers sorted by name, with CpfCnpj as the value behind
    ''' each entry.
    ''' </summary>
    Private Sub PreencherCboEmissores(prestadores As DataTable)

        cboPrestadorRazaoSocial.DataSource = prestadores.DefaultView
        cboPrestadorRazaoSocial.ValueMember = "CpfCnpj"
        cboPrestadorRazaoSocial.DisplayMember = "RazaoSocial"
        ' Starts with no provider selected.
        cboPrestadorRazaoSocial.SelectedIndex = -1

    End Sub

    Private Sub cboPrestadorRazaoSocial_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPrestadorRazaoSocial.KeyUp
        If e.KeyCode = Keys.Delete Then cboPrestadorRazaoSocial.SelectedIndex = -1 'Nothing
    End Sub

    ''' <summary>
    ''' Lets through only keys the helper accepts; a return of 0 means the key is dropped.
    ''' </summary>
    Private Sub txtPrestadorCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrestadorCpfCnpj.KeyPress
        Dim iKeyAscii As Short = Asc(e.KeyChar)
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Looks the typed document up by assigning it as the combo's value; no match leaves the index
    ''' at -1, and both that case and any exception clear the box and return focus to it.
    ''' </summary>
    Private Sub txtPrestadorCpfCnpj_Leave(sender As Object, e As EventArgs) Handles txtPrestadorCpfCnpj.Leave
        If txtPrestadorCpfCnpj.Text <> "" Then
            Try
                cboPrestadorRazaoSocial.SelectedValue = txtPrestadorCpfCnpj.Text
                If cboPrestadorRazaoSocial.SelectedIndex = -1 Then
                    MsgBox("CPF/CNPJ não encontrado!", MsgBoxStyle.Information)
                    txtPrestadorCpfCnpj.Clear()
                    txtPrestadorCpfCnpj.Select()
                End If
            Catch ex As Exception
                MsgBox("CPF/CNPJ não encontrado!", MsgBoxStyle.Information)
                txtPrestadorCpfCnpj.Clear()
                txtPrestadorCpfCnpj.Select()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only an empty box touches the combo; partial input is checked when the box loses focus.
    ''' </summary>
    Private Sub txtPrestadorCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles txtPrestadorCpfCnpj.TextChanged
        If txtPrestadorCpfCnpj.Text = "" Then
            cboPrestadorRazaoSocial.SelectedValue = -1
        End If
    End Sub


    ''' <summary>
    ''' Copies the chosen provider's CpfCnpj into the text box; exceptions are ignored so an
    ''' unusable value leaves the box unchanged.
    ''' </summary>
    Private Sub cboPrestadorRazaoSocial_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrestadorRazaoSocial.SelectedIndexChanged
        Try
            txtPrestadorCpfCnpj.Text = cboPrestadorRazaoSocial.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cboPrestadorRazaoSocial_TextChanged(sender As Object, e As EventArgs) Handles cboPrestadorRazaoSocial.TextChanged
        Try
            txtPrestadorCpfCnpj.Text = cboPrestadorRazaoSocial.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnFecharDetalhes_Click(sender As Object, e As EventArgs) Handles btnFecharDetalhes.Click
        lblPrestadorDetalhes.Text = ""
        pnlDetTotais.Visible = False
    End Sub

    ''' <summary>
    ''' Loads the report template, binds listPrestadores as the "Prestadores" business object and
    ''' fills the header variables before compiling and showing it.
    ''' </summary>
    Private Sub ImprimirRelatorio()
        Dim rel As New Stimulsoft.Report.StiReport
        rel.Load(wk_caminho_rel & "\rel_nfse_fiscaliza.mrt")
        ' Replaces the template's connections with a single "fonte_dados" SQL source built from
        ' rel_caminho.
        rel.Dictionary.Databases.Clear()
        rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        rel.RegBusinessObject("Prestadores", listPrestadores)

        rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        rel.Dictionary.Variables("DataReferencia").Value = dtpDataReferencia.Value.ToString("dd/MM/yyyy")
        If txtPrestadorCpfCnpj.Text = "" Then
            rel.Dictionary.Variables("Prestador").Value = "Todos"
        ElseIf cboPrestadorRazaoSocial.SelectedItem Is Nothing Then
            rel.Dictionary.Variables("Prestador").Value = txtPrestadorCpfCnpj.Text
        Else
            rel.Dictionary.Variables("Prestador").Value = txtPrestadorCpfCnpj.Text & " - " & cboPrestadorRazaoSocial.SelectedItem.Row.ItemArray(1)
        End If

        ' Each option is tested in turn, so if more than one were checked the last match would set
        ' the label.
        If radNenhum.Checked Then
            rel.Dictionary.Variables("Filtro").Value = "Nenhum"
        End If
        If radAtivas.Checked Then
            rel.Dictionary.Variables("Filtro").Value = "Empresas ativas"
        End If
        If radEncerradas.Checked Then
            rel.Dictionary.Variables("Filtro").Value = "Empresas encerradas"
        End If
        If radBoleto.Checked Then
            rel.Dictionary.Variables("Filtro").Value = "Empresas que não geraram boleto"
        End If
        If radNotas.Checked Then
            rel.Dictionary.Variables("Filtro").Value = "Empresas que não emitiram notas nos últimos 30 dias"
        End If
        If radSimples.Checked Then
            rel.Dictionary.Variables("Filtro").Value = "Empresas que são optantes do Simples Nacional"
        End If

        rel.Compile()
        rel.Show()
    End Sub

    ''' <summary>
    ''' This button only prints the report for the current list.
    ''' </summary>
    Private Sub btnAtualizarDadosFiscaisPnl_Click(sender As Object, e As EventArgs) Handles btnAtualizarDadosFiscaisPnl.Click
        ImprimirRelatorio()
    End Sub

    Private Sub FrmNfseFiscaliza_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
