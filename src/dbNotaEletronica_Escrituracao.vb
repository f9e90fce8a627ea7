Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

''' <summary>
''' Data for the query of the bookkeeping entries made on the web portal
''' (FrmNotaEletronica_Escrituracao): the taxpayer list comes from SQL Server (CadSis.conn), the
''' entries (escrituracao, escrituracao_itens) from the web database (CadSis.conn_internet). The
''' form's default instance is the one filled.
''' </summary>
Public Class dbNotaEletronica_Escrituracao

    ''' <summary>
    ''' Any taxpayer, today for both dates, every status and no kind of entry chosen.
    ''' </summary>
    Sub Limpar()
        With FrmNotaEletronica_Escrituracao
            .TxtCpfCnpj.Text = ""
            .CmbCadFiscal.SelectedIndex = -1
            .TxtDataIni.Value = Now
            .TxtDataFin.Value = Now
            .CmbStatus.SelectedIndex = 0
            .cmbtipo.SelectedIndex = -1
            .TxtValorNotas.Text = ""
            .TxtValorIssDevido.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' "" when tb_cadastro_fiscal has the CPF/CNPJ, "Erro" when it has not.
    ''' </summary>
    Function BuscaCadastroFiscal(ByVal cpfcnpj As String) As String
        Dim cmd As New SqlCommand("Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj", conn)
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim total As Integer = cmd.ExecuteScalar
        conn.Close()
        If total = 0 Then Return "Erro"
        Return ""
    End Function

    Sub AlimentaCadastroFiscal()
        Try
            Dim da As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmNotaEletronica_Escrituracao.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_Escrituracao.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_Escrituracao.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Connects to the web database named in the "notaeletronica" row of tb_configuracao_web and
    ''' lists the entries of the kind chosen (TOMADOR or PRESTADOR) made between the two dates, of
    ''' one taxpayer (cpfcnpjtomador, the one who made the entry) or of all, in one status or in
    ''' any (9). Returns "" when it connected, or the reason it did not.
    ''' </summary>
    Function Consultar(ByVal grid As DataGridView, ByVal cpfcnpj As String, ByVal datainicial As Date, ByVal datafinal As Date, ByVal status As Integer, ByVal tipo As String) As String
        Dim erro As String
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then Return "Configurar conexão com o banco de dados web"
            Dim row As DataRow = ds.Tables(0).Rows(0)
            Dim senha As String = Crypt(row("senha"))
            If row("host_name").ToString = "" Or row("data_base").ToString = "" Or row("usuario").ToString = "" Or senha = "" Or row("versao").ToString = "" Then
                Return "Parâmetros de configuração inválido!"
            End If
            erro = ConectaInternet(row("host_name").ToString, row("usuario").ToString, senha, row("data_base").ToString, row("porta").ToString)
            If erro = "" Then Consulta(grid, cpfcnpj, datainicial, datafinal, status, tipo)
            Return erro
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' One row an entry with its items summed: the value of the services and the ISS the
    ''' taxpayer owes on them, which is the ISS withheld (retido 'SIM') when the taxpayer took the
    ''' service and the ISS not withheld ('NÃO') when it provided it, as the monthly billing counts
    ''' them. The two totals go to the boxes below the grid.
    ''' </summary>
    Sub Consulta(ByVal grid As DataGridView, ByVal cpfcnpj As String, ByVal datainicial As Date, ByVal datafinal As Date, ByVal status As Integer, ByVal tipo As String)
        Dim sql As String = "SELECT e.numerocontrole, e.codigonf, e.SERIENF, e.dataemissao, e.DATAESCRITURACAO, e.StatusNF, e.DATACANCELAMENTO, e.cpfcnpjtomador, e.CPFCNPJPREST, e.NOMEPREST, " &
            "COALESCE(SUM(i.VALOR), 0) AS valor, COALESCE(SUM(CASE WHEN i.retido = @retido THEN i.valoriss ELSE 0 END), 0) AS valoriss " &
            "FROM escrituracao e LEFT JOIN escrituracao_itens i ON i.NUMEROCONTROLE = e.numerocontrole " &
            "WHERE e.tipoescrituracao = @tipo AND date(e.DATAESCRITURACAO) BETWEEN @dataini AND @datafin " &
            "AND e.cpfcnpjtomador = COALESCE(@cpfcnpj, e.cpfcnpjtomador) AND e.StatusNF = COALESCE(@status, e.StatusNF) " &
            "GROUP BY e.numerocontrole, e.codigonf, e.SERIENF, e.dataemissao, e.DATAESCRITURACAO, e.StatusNF, e.DATACANCELAMENTO, e.cpfcnpjtomador, e.CPFCNPJPREST, e.NOMEPREST " &
            "ORDER BY e.DATAESCRITURACAO, e.numerocontrole"
        Dim dt As New DataTable
        Dim cmd As New MySqlCommand(sql, conn_internet)
        cmd.Parameters.Add("@tipo", MySqlDbType.VarChar).Value = tipo
        cmd.Parameters.Add("@retido", MySqlDbType.VarChar).Value = If(tipo = "TOMADOR", "SIM", "NÃO")
        cmd.Parameters.Add("@dataini", MySqlDbType.Date).Value = datainicial.Date
        cmd.Parameters.Add("@datafin", MySqlDbType.Date).Value = datafinal.Date
        cmd.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar).Value = If(cpfcnpj = "", DBNull.Value, CObj(cpfcnpj))
        cmd.Parameters.Add("@status", MySqlDbType.Int32).Value = If(status = 9, DBNull.Value, CObj(status))
        Try
            Dim da As New MySqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        Finally
            conn_internet.Close()
        End Try

        grid.DataSource = dt
        Dim titulos() As String = {"Controle", "Nota N.º", "Série", "Emissão", "Escrituração", "ST", "Cancelada", "CPF/CNPJ", "CPF/CNPJ Prestador", "Prestador", "Valor Notas", "Vlr. ISS Devido"}
        For i As Integer = 0 To titulos.Length - 1
            grid.Columns(i).HeaderText = titulos(i)
        Next
        grid.Columns(10).DefaultCellStyle.Format = "N2"
        grid.Columns(11).DefaultCellStyle.Format = "N2"

        Dim totalNotas As Decimal = 0, totalIss As Decimal = 0
        For Each r As DataRow In dt.Rows
            totalNotas += r("valor")
            totalIss += r("valoriss")
        Next
        FrmNotaEletronica_Escrituracao.TxtValorNotas.Text = FormatNumber(totalNotas, 2)
        FrmNotaEletronica_Escrituracao.TxtValorIssDevido.Text = FormatNumber(totalIss, 2)
    End Sub

End Class
