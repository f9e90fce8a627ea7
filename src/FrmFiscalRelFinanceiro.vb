Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

Imports System.Data.SqlClient
''' <summary>
''' Collects filters for a financial report on businesses in the fiscal register and passes them to
''' a Stimulsoft report. On load it binds the register combo (shown by razaosocial, valued by
''' cpfcnpj), clears the inputs and fills the grid with the taxes of the current WkExercicio, each
''' ticked through its Seleção column. The CPF/CNPJ box and the combo keep each other in step, and
''' the date boxes are filled by typing, with slashes added automatically, or from the small pickers
''' beside them. On print, the dates are checked and the ticked grid rows become an OR list of
''' sistema/tributo pairs. That list, plus the document, out-of-town and date/status conditions, is
''' appended to a fixed join, which then replaces the query of the report's DataBand1.
''' </summary>
Public Class FrmFiscalRelFinanceiro

    Private Sub FrmFiscalRelFinanceiro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Order matters: binding the combo's DataSource selects its first row, which through
        ' CmbCadFiscal_SelectedIndexChanged copies that CPF/CNPJ into the text box; limpar runs
        ' afterwards so the form opens with no taxpayer chosen.
        Call AlimentaCadastroFiscal()
        Call limpar()
        Call AtualizaTrib()
    End Sub
    ''' <summary>
    ''' Resets the filters to no restriction: in btnImpirmir_Click, empty date boxes add no period
    ''' condition and an empty CPF/CNPJ box includes every taxpayer.
    ''' </summary>
    Public Sub limpar()
        txtDataFinal.Text = ""
        txtDataInicial.Text = ""
        TxtCpfCnpj.Text = ""
        Me.CmbCadFiscal.SelectedValue = -1
    End Sub
    Sub AlimentaCadastroFiscal()
        Try
            ' Loads every register row ordered by razaosocial; a failure is reported and leaves
            ' the combo empty, while reports over all taxpayers still work.
            Dim retorno As New SqlDataAdapter("select * from tb_cadastro_fiscal order by razaosocial", conn)
            Dim tabela As New DataSet
            retorno.Fill(tabela)
            CmbCadFiscal.DataSource = tabela.Tables(0).DefaultView
            CmbCadFiscal.DisplayMember = "razaosocial"
            ' Because cpfcnpj is the ValueMember, SelectedValue is the same document number the
            ' print query compares with tb_cadastro_fiscal.cpfcnpj.
            CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception
            MsgBox("Erro ao carregar o cadastro fiscal: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the document box also clears the combo, so an empty box and an empty combo go
    ''' together.
    ''' </summary>
    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            Me.CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Copies the chosen row's document into the text box, which is the value the print
            ' query actually filters on; if the assignment throws, the error is ignored and the
            ' box keeps its text.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try

    End Sub

    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim vkey As Short
        'se digito letra ou tecla de funcao - nao deixa passar
        vkey = Asc(e.KeyChar)
        vkey = ValidaTextBox.SoNumeros(vkey)
        If vkey = 0 Then e.Handled = True

    End Sub

    Private Sub CmbCadFiscal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        ' The Delete key clears the selection, and the resulting SelectedIndexChanged writes the
        ' combo's value back into the document box.
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub txtDataInicial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataInicial.KeyPress
        Dim vkey As Short
        'se digito letra ou tecla de funcao - nao deixa passar
        vkey = Asc(e.KeyChar)
        vkey = ValidaTextBox.SoNumeros(vkey)
        If vkey = 0 Then e.Handled = True

        'coloca barra na data
        If (Len(txtDataInicial.Text) = 2 Or Len(txtDataInicial.Text) = 5) And vkey <> 8 And vkey <> 0 Then
            txtDataInicial.Text = txtDataInicial.Text & "/"
            txtDataInicial.SelectionStart = Len(txtDataInicial.Text) + 1
        End If
    End Sub

    Private Sub txtDataFinal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataFinal.KeyPress
        Dim vkey As Short
        'se digito letra ou tecla de funcao - nao deixa passar
        vkey = Asc(e.KeyChar)
        vkey = ValidaTextBox.SoNumeros(vkey)
        If vkey = 0 Then e.Handled = True

        'coloca barra na data
        If (Len(txtDataFinal.Text) = 2 Or Len(txtDataFinal.Text) = 5) And vkey <> 8 And vkey <> 0 Then
            txtDataFinal.Text = txtDataFinal.Text & "/"
            txtDataFinal.SelectionStart = Len(txtDataFinal.Text) + 1
        End If
    End Sub
    ''' <summary>
    ''' Picking a date writes the picker's short-format text into the box beside it, so typed and
    ''' picked dates end up in the same place.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataInicial.ValueChanged
        txtDataInicial.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataFinal.ValueChanged
        txtDataFinal.Text = dtDataFinal.Text
    End Sub
    Private Sub btnImpirmir_Click(sender As System.Object, e As System.EventArgs) Handles btnImpirmir.Click
        ' Later holds the label of the chosen status, passed to the report as wTipo.
        Dim wk_condicao As String = ""
        ' Dates are optional as a pair. The checks run only when at least one box has text; then
        ' both boxes must be filled, both must pass IsDate and the start must not be after the
        ' end. Focus goes to the matching picker.
        If txtDataInicial.Text <> "" Or txtDataFinal.Text <> "" Then
            If txtDataInicial.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtDataInicial.Focus()
                Exit Sub
            End If
            If txtDataFinal.Text = "" Then
                MsgBox("Data Inicial e Final obrigatória!")
                dtDataFinal.Focus()
                Exit Sub
            End If
            If IsDate(txtDataInicial.Text) = False Then
                MsgBox("Data Inicial inválida!")
                dtDataInicial.Focus()
                Exit Sub
            End If
            If IsDate(txtDataFinal.Text) = False Then
                MsgBox("Data Final inválida!")
                dtDataFinal.Focus()
                Exit Sub
            End If

            If CDate(txtDataInicial.Text) > CDate(txtDataFinal.Text) Then
                MsgBox("Data inicial não pode ser menor que a data final!")
                dtDataInicial.Focus()
                Exit Sub
            End If

        End If



        ' At least one tax must be ticked; this also means the OR list built below is never empty,
        ' so the " and( ... )" clause is never left blank.
        If VerificaSelecao(GridView1) = 0 Then
            MsgBox("Nenhum item selecionado para impressao!")
            Exit Sub
        End If
        Dim report As StiReport
        report = New StiReport
        ' The layout is loaded from the .mrt file under wk_caminho_rel. Its databases are then
        ' replaced by a single "fonte_dados" connection built from rel_caminho, so the report
        ' reads through that connection.
        report.Load(wk_caminho_rel & "\rel_fiscal_financeiro.mrt")
        'Inclui o Banco de Dados
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables.Item("wDataIni").Value = txtDataInicial.Text
        report.Dictionary.Variables.Item("wDataFin").Value = txtDataFinal.Text

        ' The three radio buttons share GroupBox3, so one of them is checked (RaPago by default)
        ' and wk_condicao gets one label.
        If RaPago.Checked = True Then
            wk_condicao = "Pago(s)"
        End If
        If RaReceber.Checked = True Then
            wk_condicao = "À receber"
        End If
        If RaTodos.Checked = True Then
            wk_condicao = "Todos"
        End If

        report.Dictionary.Variables.Item("wTipo").Value = wk_condicao


        ' The template must hold a data band named DataBand1 whose source is an SQL source; its
        ' command is replaced entirely by SqlSelect below.
        Dim masterDataBand As StiDataBand = CType(report.GetComponentByName("DataBand1"), StiDataBand)
        Dim masterSource As StiSqlSource = CType(masterDataBand.DataSource, StiSqlSource)
        Dim SqlSelect As String = ""

            ' Base query: each register row joined to its street, taxpayer, city, state, financial
            ' entries and their per-tax lines, limited to taxes of the current WkExercicio; every
            ' later condition is appended with AND.
            SqlSelect = "SELECT dbo.tb_cadastro_fiscal.cadastro, dbo.tb_cadastro_fiscal.contribuinte, " & _
        "dbo.tb_contribuinte.nome AS nome_contribuinte, dbo.tb_cadastro_fiscal.razaosocial, " & _
        "dbo.tb_cadastro_fiscal.nomefantasia, dbo.tb_cadastro_fiscal.data_abertura, " & _
        "dbo.tb_cadastro_fiscal.cpfcnpj, dbo.tb_cadastro_fiscal.logradouro, " & _
        "dbo.tb_logradouro.nome AS nome_logradouro, dbo.tb_cadastro_fiscal.numero, " & _
        "dbo.tb_cadastro_fiscal.bairro, dbo.tb_cadastro_fiscal.complemento, " & _
        "dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla, dbo.tb_cadastro_financeiro.sistema, " & _
        "dbo.tb_cadastro_financeiro.ano, dbo.tb_cadastro_financeiro.mes, " & _
        "dbo.tb_cadastro_financeiro.parcela, dbo.tb_cadastro_financeiro.cddivida, " & _
        "dbo.tb_cadastro_financeiro.cdsubdivida, dbo.tb_cadastro_financeiro.vencimento, " & _
        "dbo.tb_cadastro_financeiro.pagamento, dbo.tb_sistemas.descricao AS descricao_sistema, " & _
        "dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_cadastro_financeiro_seq.valor, " & _
        "dbo.tb_cadastro_financeiro_seq.valor_pago, dbo.tb_tributos.descricao AS descricao_tributo, " & _
        "dbo.tb_cadastro_financeiro_seq.valor_desconto, dbo.tb_cadastro_financeiro_seq.valor_correcao, " & _
        "dbo.tb_cadastro_financeiro_seq.valor_multa, dbo.tb_cadastro_financeiro_seq.valor_juros, " & _
        "dbo.tb_cadastro_financeiro_seq.valor_outros " & _
        "FROM dbo.tb_cadastro_fiscal INNER JOIN " & _
        "dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = dbo.tb_logradouro.codigo INNER JOIN " & _
        "dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN " & _
        "dbo.tb_cidades ON dbo.tb_cadastro_fiscal.cidade = dbo.tb_cidades.CidadeID INNER JOIN " & _
        "dbo.tb_estados ON dbo.tb_cadastro_fiscal.uf = dbo.tb_estados.EstadoID INNER JOIN " & _
        "dbo.tb_cadastro_financeiro ON dbo.tb_cadastro_fiscal.cadastro = dbo.tb_cadastro_financeiro.seqsistema INNER JOIN " & _
        "dbo.tb_sistemas ON dbo.tb_cadastro_financeiro.sistema = dbo.tb_sistemas.codigo INNER JOIN " & _
        "dbo.tb_cadastro_financeiro_seq ON dbo.tb_cadastro_financeiro.sistema = dbo.tb_cadastro_financeiro_seq.sistema AND " & _
        "dbo.tb_cadastro_financeiro.seqsistema = dbo.tb_cadastro_financeiro_seq.seqsistema AND " & _
        "dbo.tb_cadastro_financeiro.ano = dbo.tb_cadastro_financeiro_seq.ano AND " & _
        "dbo.tb_cadastro_financeiro.mes = dbo.tb_cadastro_financeiro_seq.mes AND " & _
        "dbo.tb_cadastro_financeiro.parcela = dbo.tb_cadastro_financeiro_seq.parcela AND " & _
        "dbo.tb_cadastro_financeiro.cddivida = dbo.tb_cadastro_financeiro_seq.cddivida AND " & _
        "dbo.tb_cadastro_financeiro.cdsubdivida = dbo.tb_cadastro_financeiro_seq.cdsubdivida INNER JOIN " & _
        "dbo.tb_tributos ON dbo.tb_cadastro_financeiro_seq.tributo = dbo.tb_tributos.tributo AND " & _
        "dbo.tb_cadastro_financeiro_seq.sistema = dbo.tb_tributos.sistema " & _
        "WHERE tb_tributos.exercicio = " & WkExercicio
        Dim wk_condicao1 As String
        Dim wk_condicao2 As String
        wk_condicao1 = ""
        wk_condicao2 = ""
        ' With rows (sistema 3, tributo 1) and (sistema 4, tributo 2) ticked, the result is
        ' "(…sistema=3 and …tributo=1) or (…sistema=4 and …tributo=2)". wk_condicao2 only records
        ' that the first pair is written, so later pairs get the " or " prefix.
        For i As Integer = 0 To GridView1.DataRowCount - 1
            If GridView1.GetRowCellValue(i, "Seleção") = True Then
                Dim wsistema As Integer
                Dim wtributo As Integer
                wsistema = GridView1.GetRowCellValue(i, "sistema")
                wtributo = GridView1.GetRowCellValue(i, "tributo")
                If wk_condicao2 = "" Then
                    wk_condicao1 = "(tb_cadastro_financeiro_seq.sistema=" & wsistema & " and tb_cadastro_financeiro_seq.tributo=" & wtributo & ")"
                    wk_condicao2 = "S"
                Else
                    wk_condicao1 = wk_condicao1 & " or (tb_cadastro_financeiro_seq.sistema=" & wsistema & " and tb_cadastro_financeiro_seq.tributo=" & wtributo & ")"
                End If
            End If
        Next

        SqlSelect = SqlSelect & " and( " & wk_condicao1 & ")"

        If TxtCpfCnpj.Text <> "" Then
            ' Single quotes in the document are doubled before it is placed inside the SQL string
            ' literal.
            SqlSelect = SqlSelect & " And dbo.tb_cadastro_fiscal.cpfcnpj = '" & Replace(TxtCpfCnpj.Text, "'", "''") & "'"
        End If
        ' Unless out-of-town firms are requested, only rows whose fora_municipio is null, 'N' or
        ' empty are kept.
        If ChForaMunicipio.Checked = False Then
            SqlSelect = SqlSelect & " And (dbo.tb_cadastro_fiscal.fora_municipio is null or dbo.tb_cadastro_fiscal.fora_municipio='N' or dbo.tb_cadastro_fiscal.fora_municipio='')"
        End If
        ' Characters 1-2, 4-5 and 7-10 of each dd/mm/yyyy box are reordered into mm-dd-yyyy text
        ' for the comparisons. When either box is empty, no period or status condition is added,
        ' so the radio choice then changes only the wTipo label.
        If txtDataInicial.Text <> "" And txtDataFinal.Text <> "" Then
            Dim wdia1 = Mid(txtDataInicial.Text, 1, 2)
            Dim wmes1 = Mid(txtDataInicial.Text, 4, 2)
            Dim wano1 = Mid(txtDataInicial.Text, 7, 4)
            Dim datainicial1 As String
            datainicial1 = wmes1 & "-" & wdia1 & "-" & wano1
            Dim wdia2 = Mid(txtDataFinal.Text, 1, 2)
            Dim wmes2 = Mid(txtDataFinal.Text, 4, 2)
            Dim wano2 = Mid(txtDataFinal.Text, 7, 4)
            Dim datafinal1 As String
            datafinal1 = wmes2 & "-" & wdia2 & "-" & wano2

            ' Paid uses the payment date and requires valor_pago > 0; receivable uses the due date
            ' and requires no payment date; all uses the due date alone.
            If RaPago.Checked = True Then
                SqlSelect = SqlSelect & " AND tb_cadastro_financeiro.pagamento >= '" & datainicial1 & "' and tb_cadastro_financeiro.pagamento <= '" & datafinal1 & "'  and dbo.tb_cadastro_financeiro.valor_pago > 0"
            End If
            If RaReceber.Checked = True Then
                SqlSelect = SqlSelect & " AND tb_cadastro_financeiro.vencimento >= '" & datainicial1 & "' and tb_cadastro_financeiro.vencimento <= '" & datafinal1 & "'  and dbo.tb_cadastro_financeiro.pagamento is null "
            End If
            If RaTodos.Checked = True Then
                SqlSelect = SqlSelect & " AND tb_cadastro_financeiro.vencimento >= '" & datainicial1 & "' and tb_cadastro_financeiro.vencimento <= '" & datafinal1 & "'"
            End If
        End If
        ' The report is compiled after the command and variables are set, then Show opens the
        ' preview.
        masterSource.SqlCommand = SqlSelect
        report.Compile()
        report.Show()
    End Sub
    ''' <summary>
    ''' Writes column 0 (Seleção) of every data row in grid1 to marcar, ticking or unticking all
    ''' taxes at once.
    ''' </summary>
    Sub MarcarDivida(ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal marcar As Boolean)
        Dim rowhandle As Integer
        For rowhandle = 0 To grid1.DataRowCount - 1
            If marcar = True Then
                Dim row As DataRow = grid1.GetDataRow(rowhandle)
                row.Item(0) = True
            Else
                Dim row As DataRow = grid1.GetDataRow(rowhandle)
                row.Item(0) = False
            End If
        Next rowhandle
    End Sub
    ''' <summary>
    ''' Counts the rows of GridView1 whose Seleção cell is True; btnImpirmir_Click treats zero as
    ''' nothing to print.
    ''' </summary>
    Function VerificaSelecao(ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim wk_item As Integer = 0
        For i As Integer = 0 To GridView1.DataRowCount - 1
            If GridView1.GetRowCellValue(i, "Seleção") = True Then
                wk_item = wk_item + 1
            End If
        Next
        Return wk_item
    End Function
    ''' <summary>
    ''' Binds the tax table to the grid and sets its columns by position, following the SELECT order
    ''' in BuscaDadosExecucaoDet: 0 Seleção, 1 sistema, 2 descricao, 3 tributo, 4 nome. Returns ""
    ''' on success and "Erro" if any step throws.
    ''' </summary>
    Public Function AtualizaTrib()
        Try
            Dim Obj_tabela As DataTable
            Obj_tabela = BuscaDadosExecucaoDet()
            GridConsulta.DataSource = Obj_tabela
            GridConsulta.DataMember = Obj_tabela.ToString
            Me.GridView1.ClearColumnsFilter()
            Me.GridView1.OptionsFind.ClearFindOnClose = True
            Me.GridView1.OptionsView.ColumnAutoWidth = False

            '---personalizacao da tabela
            Me.GridView1.Columns(0).Caption = "Seleciona"
            Me.GridView1.Columns(0).Width = 80
            Me.GridView1.Columns(0).Visible = True
            ' Column 0 alone is made editable and kept out of the auto filter row, so it works as
            ' the tick box.
            Me.GridView1.Columns(0).OptionsColumn.AllowEdit = True
            Me.GridView1.Columns(0).OptionsFilter.AllowAutoFilter = False

            Me.GridView1.Columns(1).Width = 55
            Me.GridView1.Columns(2).Width = 150
            Me.GridView1.Columns(3).Width = 55
            Me.GridView1.Columns(4).Width = 300

            Me.GridView1.Columns(1).OptionsColumn.AllowEdit = False
            Me.GridView1.Columns(2).OptionsColumn.AllowEdit = False
            Me.GridView1.Columns(3).OptionsColumn.AllowEdit = False
            Me.GridView1.Columns(4).OptionsColumn.AllowEdit = False

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    Public Function BuscaDadosExecucaoDet()
        Try
            Dim tabela As New DataTable
            ' CONVERT(BIT, '1') makes every tax start ticked, in step with ChTodos starting
            ' checked. The list holds only taxes of the current WkExercicio in sistemas 3, 4, 7, 8
            ' and 88, ordered by sistema and then tributo.
            Dim retorno As New SqlDataAdapter("SELECT CONVERT (BIT, '1') AS Seleção, dbo.tb_tributos.sistema, dbo.tb_sistemas.descricao, dbo.tb_tributos.tributo, dbo.tb_tributos.descricao as nome " & _
            "FROM dbo.tb_sistemas INNER JOIN " & _
            "dbo.tb_tributos ON dbo.tb_tributos.sistema = dbo.tb_sistemas.codigo " & _
            "WHERE tb_tributos.exercicio = " & WkExercicio & " AND " & _
            "( tb_tributos.sistema = 3 OR " & _
            "tb_tributos.sistema = 4 OR " & _
            "tb_tributos.sistema = 7 OR " & _
            "tb_tributos.sistema = 8 OR " & _
            "tb_tributos.sistema = 88 ) " & _
            "order by sistema,tributo", conn)

            retorno.Fill(tabela)
            Return tabela
        Catch ex As Exception
            Return MsgBox("Erro ao buscar os valores da CDA")
        End Try
    End Function

    Private Sub ChTodos_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChTodos.CheckedChanged

    End Sub

    Private Sub ChTodos_Click(sender As Object, e As System.EventArgs) Handles ChTodos.Click
        ' By the time Click is raised the checkbox has already toggled, so Checked is the new
        ' state applied to every row.
        Call MarcarDivida(GridView1, ChTodos.Checked)
    End Sub

End Class
