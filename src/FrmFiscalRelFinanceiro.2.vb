' Lets the user choose a fiscal registration, an optional date range, a payment status and a set
' of tax items, then builds one SQL command and runs it through a Stimulsoft report. On load the
' combo is bound to all registrations, the inputs are cleared, and the grid is filled with the
' current exercise's tax items, all pre-checked. The combo and the CPF/CNPJ box stay in step:
' picking an entry writes its cpfcnpj into the box, and emptying the box clears the combo. The
' print handler checks the inputs, then rewrites the SQL of the template's DataBand1 source by
' appending filters to a fixed base query.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Public Class FrmFiscalRelFinanceiro

    ''' <summary>
    ''' The combo is bound before limpar runs, so limpar's reset of its selection applies to the
    ''' bound list. The grid is loaded last.
    ''' </summary>
    Private Sub FrmFiscalRelFinanceiro_Load(sender As Object, e As EventArgs) Handles Me.Load
        AlimentaCadastroFiscal()
        limpar()
        AtualizaTrib()
    End Sub

    ''' <summary>
    ''' Clears the filter inputs. Setting SelectedValue to -1 is how this form leaves the combo with
    ''' no chosen entry. Emptying TxtCpfCnpj also raises its TextChanged handler, which does the
    ''' same.
    ''' </summary>
    Sub limpar()
        txtDataFinal.Text = ""
        txtDataInicial.Text = ""
        TxtCpfCnpj.Text = ""
        CmbCadFiscal.SelectedValue = -1
    End Sub

#Region "Cadastro Fiscal"
    ''' <summary>
    ''' Binds the combo to every fiscal registration, sorted by razaosocial. The displayed text is
    ''' razaosocial and the value is cpfcnpj, and that value is what SelectedIndexChanged copies
    ''' into TxtCpfCnpj. On error a message is shown and the combo stays unbound.
    ''' </summary>
    Sub AlimentaCadastroFiscal()
        Try
            Dim da As New SqlDataAdapter("select * from tb_cadastro_fiscal order by razaosocial", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            CmbCadFiscal.DisplayMember = "razaosocial"
            CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception
            MsgBox("Erro ao carregar o cadastro fiscal: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only TxtCpfCnpj feeds the report filter, so clearing it also drops the combo selection to
    ''' keep the two consistent.
    ''' </summary>
    Private Sub TxtCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then CmbCadFiscal.SelectedValue = -1

    End Sub

    ''' <summary>
    ''' With no entry selected, SelectedValue is Nothing and the box becomes empty. Conversion
    ''' errors are swallowed, which leaves the text unchanged.
    ''' </summary>
    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Digits-only input. The key is discarded whenever the helper returns 0 for it.
    ''' </summary>
    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Delete clears the combo. The resulting SelectedIndexChanged empties TxtCpfCnpj, which
    ''' removes the CPF/CNPJ filter.
    ''' </summary>
    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Builds a dd/MM/yyyy mask while typing. When the text already has 2 or 5 characters and the
    ''' key is not backspace (8), a slash is appended before the keystroke lands. For example, "12"
    ''' plus "0" becomes "12/0". Moving SelectionStart to the end makes the pending character go
    ''' after the slash.
    ''' </summary>
    Private Sub txtDataInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataInicial.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
        If (Len(txtDataInicial.Text) = 2 Or Len(txtDataInicial.Text) = 5) And KeyAscii <> 8 Then
            txtDataInicial.Text = txtDataInicial.Text + "/"
            txtDataInicial.SelectionStart = Len(txtDataInicial.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Same digit filter and slash mask as the initial date box.
    ''' </summary>
    Private Sub txtDataFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataFinal.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
        If (Len(txtDataFinal.Text) = 2 Or Len(txtDataFinal.Text) = 5) And KeyAscii <> 8 Then
            txtDataFinal.Text = txtDataFinal.Text + "/"
            txtDataFinal.SelectionStart = Len(txtDataFinal.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' The picker's displayed text is copied into the box. The print code later reads that text by
    ''' position as dd/MM/yyyy.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        txtDataInicial.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        txtDataFinal.Text = dtDataFinal.Text
    End Sub
#End Region

    Private Sub btnImpirmir_Click(sender As Object, e As EventArgs) Handles btnImpirmir.Click
        Dim aParam, tipo As String
        tipo = ""
        ' Dates are optional, but only as a pair. If either box is filled, both must be filled,
        ' both must pass IsDate and CDate under the current culture, and the start must not be
        ' after the end.
        If txtDataInicial.Text <> "" Or txtDataFinal.Text <> "" Then
            If txtDataInicial.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtDataInicial.Focus()
                Return
            End If
            If txtDataFinal.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtDataFinal.Focus()
                Return
            End If
            If IsDate(txtDataInicial.Text) = False Then
                MsgBox("Data Inicial inválida!")
                dtDataInicial.Focus()
                Return
            End If
            If IsDate(txtDataFinal.Text) = False Then
                MsgBox("Data Final inválida!")
                dtDataFinal.Focus()
                Return
            End If
            If CDate(txtDataInicial.Text) > CDate(txtDataFinal.Text) Then
                MsgBox("Data inicial não pode ser menor que a data final!")
                dtDataInicial.Focus()
                Return
            End If
        End If

        ' At least one grid row must be checked. This also guarantees that the OR list built below
        ' is not empty.
        If VerificaSelecao(GridView1) = 0 Then
            MsgBox("Nenhum item selecionado para impressao!")
            Exit Sub
        End If

        ' Loads the template from wk_caminho_rel and replaces its connections with a single one
        ' named "fonte_dados" on rel_caminho. The template's data source must refer to that name.
        Dim Report = New Stimulsoft.Report.StiReport()
        Report.Load(wk_caminho_rel & "\rel_fiscal_financeiro.mrt")
        Report.Dictionary.Databases.Clear()
        Dim database As New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False)
        Report.Dictionary.Databases.Add(database)
        Report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        Report.Dictionary.Variables("wDataIni").Value = txtDataInicial.Text
        Report.Dictionary.Variables("wDataFin").Value = txtDataFinal.Text
        ' If no status radio is checked, wTipo is sent as an empty string.
        If RaPago.Checked = True Then tipo = "Pago(s)"
        If RaReceber.Checked = True Then tipo = "À receber"
        If RaTodos.Checked = True Then tipo = "Todos"
        Report.Dictionary.Variables("wTipo").Value = tipo

        ' DataBand1 must exist in the template, and its DataSource must be an StiSqlSource whose
        ' SqlCommand is overwritten below.
        Dim qy As Stimulsoft.Report.Components.StiDataBand = Report.GetComponentByName("DataBand1")
        Dim FDDB_query As Stimulsoft.Report.Dictionary.StiSqlSource = qy.DataSource

        Dim currQuery As String = ""
        ' The base query ends in a WHERE on tb_tributos.exercicio = WkExercicio, so every later
        ' filter can simply be appended with AND.
        currQuery = "SELECT dbo.tb_cadastro_fiscal.cadastro, dbo.tb_cadastro_fiscal.contribuinte, dbo.tb_contribuinte.nome AS nome_contribuinte, dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_cadastro_fiscal.nomefantasia, dbo.tb_cadastro_fiscal.data_abertura, dbo.tb_cadastro_fiscal.cpfcnpj, dbo.tb_cadastro_fiscal.logradouro, dbo.tb_logradouro.nome AS nome_logradouro, dbo.tb_cadastro_fiscal.numero, dbo.tb_cadastro_fiscal.bairro, dbo.tb_cadastro_fiscal.complemento, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla, dbo.tb_cadastro_financeiro.sistema, dbo.tb_cadastro_financeiro.ano, dbo.tb_cadastro_financeiro.mes, dbo.tb_cadastro_financeiro.parcela, dbo.tb_cadastro_financeiro.cddivida, dbo.tb_cadastro_financeiro.cdsubdivida, dbo.tb_cadastro_financeiro.vencimento, dbo.tb_cadastro_financeiro.pagamento, dbo.tb_sistemas.descricao AS descricao_sistema, dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_cadastro_financeiro_seq.valor, dbo.tb_cadastro_financeiro_seq.valor_pago, dbo.tb_tributos.descricao AS descricao_tributo, dbo.tb_cadastro_financeiro_seq.valor_desconto, dbo.tb_cadastro_financeiro_seq.valor_correcao, dbo.tb_cadastro_financeiro_seq.valor_multa, dbo.tb_cadastro_financeiro_seq.valor_juros, dbo.tb_cadastro_financeiro_seq.valor_outros FROM dbo.tb_cadastro_fiscal INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = dbo.tb_logradouro.codigo INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_cidades ON dbo.tb_cadastro_fiscal.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_estados ON dbo.tb_cadastro_fiscal.uf = dbo.tb_estados.EstadoID INNER JOIN dbo.tb_cadastro_financeiro ON dbo.tb_cadastro_fiscal.cadastro = dbo.tb_cadastro_financeiro.seqsistema INNER JOIN dbo.tb_sistemas ON dbo.tb_cadastro_financeiro.sistema = dbo.tb_sistemas.codigo INNER JOIN dbo.tb_cadastro_financeiro_seq ON dbo.tb_cadastro_financeiro.sistema = dbo.tb_cadastro_financeiro_seq.sistema AND dbo.tb_cadastro_financeiro.seqsistema = dbo.tb_cadastro_financeiro_seq.seqsistema AND dbo.tb_cadastro_financeiro.ano = dbo.tb_cadastro_financeiro_seq.ano AND dbo.tb_cadastro_financeiro.mes = dbo.tb_cadastro_financeiro_seq.mes AND dbo.tb_cadastro_financeiro.parcela = dbo.tb_cadastro_financeiro_seq.parcela AND dbo.tb_cadastro_financeiro.cddivida = dbo.tb_cadastro_financeiro_seq.cddivida AND dbo.tb_cadastro_financeiro.cdsubdivida = dbo.tb_cadastro_financeiro_seq.cdsubdivida INNER JOIN dbo.tb_tributos ON dbo.tb_cadastro_financeiro_seq.tributo = dbo.tb_tributos.tributo AND dbo.tb_cadastro_financeiro_seq.sistema = dbo.tb_tributos.sistema WHERE tb_tributos.exercicio = " & WkExercicio
        Dim str_aux, wtrue As String
        str_aux = ""
        wtrue = ""
        ' Turns the checked rows into OR-ed (sistema, tributo) pairs. For example, checking (3,10)
        ' and (4,2) gives "(…sistema=3 and …tributo=10) or (…sistema=4 and …tributo=2)". wtrue
        ' records whether the first pair has already been written.
        For i As Integer = 0 To GridView1.DataRowCount - 1
            If GridView1.GetRowCellValue(i, "Seleção") = True Then
                Dim wsistema As Integer = GridView1.GetRowCellValue(i, "sistema")
                Dim wtributo As Integer = GridView1.GetRowCellValue(i, "tributo")
                If wtrue = "" Then
                    str_aux = "(tb_cadastro_financeiro_seq.sistema=" & wsistema & " and tb_cadastro_financeiro_seq.tributo=" & wtributo & ")"
                    wtrue = "S"
                Else
                    str_aux = str_aux & " or " & "(tb_cadastro_financeiro_seq.sistema=" & wsistema & " and tb_cadastro_financeiro_seq.tributo=" & wtributo & ")"
                End If
            End If
        Next
        ' The parentheses keep the ORs from escaping the surrounding AND chain.
        currQuery = currQuery & " and( " & str_aux & ")"

        If TxtCpfCnpj.Text <> "" Then
            ' Single quotes in the typed value are doubled before it goes into the literal.
            currQuery = currQuery & " And dbo.tb_cadastro_fiscal.cpfcnpj = '" & Replace(TxtCpfCnpj.Text, "'", "''") & "'"
        End If
        ' Unless ChForaMunicipio is checked, only registrations whose fora_municipio is null, 'N'
        ' or empty are kept.
        If ChForaMunicipio.Checked = False Then
            currQuery &= " And (dbo.tb_cadastro_fiscal.fora_municipio is null or dbo.tb_cadastro_fiscal.fora_municipio='N' or dbo.tb_cadastro_fiscal.fora_municipio='')"
        End If
        ' The dates are split by position (day 1-2, month 4-5, year 7-10) and re-emitted as
        ' invariant MM-dd-yyyy. For example, "05/03/2024" becomes "03-05-2024". Text whose day and
        ' month are not two digits with a separator makes CInt or New Date throw here.
        If txtDataInicial.Text <> "" And txtDataFinal.Text <> "" Then
            Dim wdia, wmes, wano As String
            wdia = Mid(txtDataInicial.Text, 1, 2)
            wmes = Mid(txtDataInicial.Text, 4, 2)
            wano = Mid(txtDataInicial.Text, 7, 4)
            Dim dt1 As String = New Date(CInt(wano), CInt(wmes), CInt(wdia)).ToString("MM-dd-yyyy", System.Globalization.CultureInfo.InvariantCulture)

            Dim wdia2, wmes2, wano2 As String
            wdia2 = Mid(txtDataFinal.Text, 1, 2)
            wmes2 = Mid(txtDataFinal.Text, 4, 2)
            wano2 = Mid(txtDataFinal.Text, 7, 4)
            Dim dt2 As String = New Date(CInt(wano2), CInt(wmes2), CInt(wdia2)).ToString("MM-dd-yyyy", System.Globalization.CultureInfo.InvariantCulture)
            If RaPago.Checked = True Then
                currQuery = currQuery & " AND tb_cadastro_financeiro.pagamento >= '" & dt1 & "' and tb_cadastro_financeiro.pagamento <= '" & dt2 & "'  and dbo.tb_cadastro_financeiro.valor_pago > 0"
            End If
            If RaReceber.Checked = True Then
                currQuery = currQuery & " AND tb_cadastro_financeiro.vencimento >= '" & dt1 & "' and tb_cadastro_financeiro.vencimento <= '" & dt2 & "'  and dbo.tb_cadastro_financeiro.pagamento is null "
            End If

            If RaTodos.Checked = True Then
                currQuery = currQuery & " AND tb_cadastro_financeiro.vencimento >= '" & dt1 & "' and tb_cadastro_financeiro.vencimento <= '" & dt2 & "'"
            End If
        End If

        ' The template's stored SQL is replaced. Compile must come after every variable and the
        ' command are set, and Show then opens the viewer.
        FDDB_query.SqlCommand = currQuery

        Report.Compile()
        Report.Show()

    End Sub

#Region "MarcarItens"
    ''' <summary>
    ''' Writes marcar into column 0 of each row's underlying DataRow. Column 0 is the Seleção column
    ''' produced first by BuscaDadosExecucaoDet's SELECT.
    ''' </summary>
    Sub MarcarDivida(grid1 As GridView, marcar As Boolean)
        Dim i As Integer = 0
        For i = 0 To grid1.DataRowCount - 1 Step 1

            If marcar = True Then
                Dim row As DataRow = grid1.GetDataRow(i)
                row(0) = True
            Else
                Dim row As DataRow = grid1.GetDataRow(i)
                row(0) = False
            End If

        Next
    End Sub

    ''' <summary>
    ''' Counts the rows of GridView1 whose Seleção cell is True. The result comes back as an Object
    ''' holding an Integer.
    ''' </summary>
    Public Function VerificaSelecao(grid1 As GridView)
        Dim x As Integer = 0

        For i As Integer = 0 To GridView1.DataRowCount - 1
            If GridView1.GetRowCellValue(i, "Seleção") = True Then
                x = x + 1
            End If
        Next
        Return x
    End Function
#End Region

    ''' <summary>
    ''' Binds the grid and adjusts columns by index, following the SELECT order Seleção, sistema,
    ''' descricao, tributo, nome. Only column 0, the checkbox, stays editable. Returns "" on success
    ''' and "Erro" on any exception, and Load ignores the result.
    ''' </summary>
    Public Function AtualizaTrib()
        Try
            Dim tb_dados As DataTable = BuscaDadosExecucaoDet()
            GridConsulta.DataSource = tb_dados
            GridConsulta.DataMember = tb_dados.ToString
            GridView1.ClearColumnsFilter()
            GridView1.OptionsFind.ClearFindOnClose = True
            GridView1.OptionsView.ColumnAutoWidth = False
            'ajustes de colunas
            GridView1.Columns(0).Caption = "Seleciona"
            GridView1.Columns(0).Width = 80
            GridView1.Columns(0).Visible = True
            GridView1.Columns(0).OptionsColumn.AllowEdit = True
            GridView1.Columns(0).OptionsFilter.AllowAutoFilter = False
            GridView1.Columns(1).Width = 55
            GridView1.Columns(2).Width = 150
            GridView1.Columns(3).Width = 55
            GridView1.Columns(4).Width = 300
            GridView1.Columns(1).OptionsColumn.AllowEdit = False
            GridView1.Columns(2).OptionsColumn.AllowEdit = False
            GridView1.Columns(3).OptionsColumn.AllowEdit = False
            GridView1.Columns(4).OptionsColumn.AllowEdit = False
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the tax items of WkExercicio for sistemas 3, 4, 7, 8 and 88, ordered by sistema and
    ''' tributo. Seleção is a constant bit 1, so every row starts checked.
    ''' </summary>
    Public Function BuscaDadosExecucaoDet()
        Try

            Dim dtSit As New DataTable
            Dim daSit As New SqlDataAdapter("SELECT CONVERT (BIT, '1') AS Seleção, dbo.tb_tributos.sistema, dbo.tb_sistemas.descricao, dbo.tb_tributos.tributo, dbo.tb_tributos.descricao as nome FROM dbo.tb_sistemas INNER JOIN dbo.tb_tributos ON dbo.tb_tributos.sistema = dbo.tb_sistemas.codigo WHERE tb_tributos.exercicio = " & WkExercicio & " AND ( tb_tributos.sistema = 3 OR tb_tributos.sistema = 4 OR tb_tributos.sistema = 7 OR tb_tributos.sistema = 8 OR tb_tributos.sistema = 88 ) order by sistema,tributo", conn)
            daSit.Fill(dtSit)

            Return dtSit
        Catch ex As Exception
            Return MsgBox("Erro ao buscar os valores da CDA")
        End Try
    End Function

    Private Sub ChTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChTodos.CheckedChanged

    End Sub

    ''' <summary>
    ''' Click is used because by the time it fires the box already holds its new state, which is
    ''' then applied to every grid row.
    ''' </summary>
    Private Sub ChTodos_Click(sender As Object, e As EventArgs) Handles ChTodos.Click
        MarcarDivida(GridView1, ChTodos.Checked)
    End Sub
End Class
