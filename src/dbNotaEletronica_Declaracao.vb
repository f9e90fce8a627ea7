' Backs the service-declaration screen by resetting and filling its controls, checking a CPF/CNPJ
' against the local SQL Server register, and listing declarations and their items from a remote
' MySQL database. Consultar reads the web connection settings from a local table and prepares
' conn_internet through ConectaInternet before it calls Consulta. Local queries go through the
' shared conn and remote ones through the shared conn_internet. The two functions return an empty
' string on success and message text otherwise. Results are written straight into the controls of
' FrmNotaEletronica_Declaracao's default instance.
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Data.SqlClient
Imports RestSharp
Imports Newtonsoft.Json

Public Class dbNotaEletronica_Declaracao


    ''' <summary>
    ''' Restores the search filters to their starting state: no taxpayer, no year, no month and the
    ''' first status entry.
    ''' </summary>
    Public Sub Limpar()
        FrmNotaEletronica_Declaracao.TxtCpfCnpj.Clear()
        FrmNotaEletronica_Declaracao.CmbCadFiscal.SelectedValue = -1
        FrmNotaEletronica_Declaracao.txtexercicio.Clear()
        FrmNotaEletronica_Declaracao.cmbMes.SelectedIndex = -1
        FrmNotaEletronica_Declaracao.CmbStatus.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no tb_cadastro_fiscal row has this CPF/CNPJ and "" when one or more do.
    ''' For example, an unknown number gives count 0 and so "Erro". The return type is undeclared,
    ''' so callers receive an Object.
    ''' </summary>
    Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' A Nothing argument is bound as an empty string rather than as a database NULL.
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmd.Connection = conn
        ' The connection is opened only when closed, but the Finally below closes it in every
        ' case, even if it was already open on entry.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim total As Integer
        Try
            total = cmd.ExecuteScalar
        Finally
            conn.Close()
        End Try

        If total = 0 Then
            Return "Erro"
        Else
            Return ""
        End If



    End Function

    ''' <summary>
    ''' Fills the taxpayer combo only with records flagged notaeletronica = 'Sim', sorted by company
    ''' name. ValueMember is cpfcnpj, so SelectedValue yields the CPF/CNPJ that Limpar resets. Any
    ''' error is swallowed and leaves the combo as it was.
    ''' </summary>
    Public Sub AlimentaCadastroFiscal()
        Try
            Dim da As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmNotaEletronica_Declaracao.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_Declaracao.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_Declaracao.CmbCadFiscal.ValueMember = "cpfcnpj"

        Catch ex As Exception

        End Try
    End Sub

    Sub Consulta(ByVal grid As DataGridView, ByVal cpfcnpj As String, ByVal ano_competencia As String, ByVal mes_competencia As String, ByVal status As String)
        Dim dsSelect As New DataSet
        Try


            ' The CASE turns month numbers into Portuguese names, and any value outside 1 to 11
            ' shows as 'Dezembro'. The selected column order fixes the grid indices used below: 0
            ' is numerocontrole and 10 is valorrecolher.
            Dim SQL As String = "SELECT ds.numerocontrole, ds.cpfcnpj, CF.razaosocial, ds.ano_competencia, CASE ds.mes_competencia WHEN 1 THEN 'Janeiro' WHEN 2 THEN 'Fevereiro' WHEN 3 THEN 'Março' WHEN 4 THEN 'Abril' WHEN 5 THEN 'Maio' WHEN 6 THEN 'Junho' WHEN 7 THEN 'Julho' WHEN 8 THEN 'Agosto' WHEN 9 THEN 'Setembro' WHEN 10 THEN 'Outubro' WHEN 11 THEN 'Novembro' ELSE 'Dezembro' END AS mes_competencia, ds.statusnf, DATE (ds.datacancelamento) AS datacancelamento, DATE (ds.data_geracao) AS data_geracao, ds.codigo, ds.valortotalbase, ds.valorrecolher FROM declaracao_servicos DS LEFT JOIN cadfiscal CF ON CF.cpfcnpj = DS.cpfcnpj WHERE DS.cpfcnpj = COALESCE(@cpfcnpj, DS.cpfcnpj) AND DS.ano_competencia = COALESCE( @ano_competencia, DS.ano_competencia ) AND DS.mes_competencia = COALESCE( @mes_competencia, DS.mes_competencia ) AND DS.statusnf = COALESCE(@status, DS.statusnf)"

            Dim cmdSelect As New MySqlCommand(SQL, conn_internet)

            Try
                conn_internet.Open()

                'Status da Nota
                If status = "" OrElse status = Nothing OrElse status = 9 Then
                    cmdSelect.Parameters.Add("status", MySqlDbType.Int32).Value = DBNull.Value
                Else
                    cmdSelect.Parameters.Add("status", MySqlDbType.Int32).Value = status
                End If

                'Ano
                If ano_competencia = "" Then
                    cmdSelect.Parameters.Add("ano_competencia", MySqlDbType.Int32).Value = DBNull.Value
                Else
                    cmdSelect.Parameters.Add("ano_competencia", MySqlDbType.Int32).Value = ano_competencia
                End If

                'Mês
                If mes_competencia = 0 Then
                    cmdSelect.Parameters.Add("mes_competencia", MySqlDbType.Int32).Value = DBNull.Value
                Else
                    cmdSelect.Parameters.Add("mes_competencia", MySqlDbType.Int32).Value = mes_competencia
                End If

                'CPF/CNPJ
                If cpfcnpj <> "" Then
                    cmdSelect.Parameters.Add("cpfcnpj", MySqlDbType.VarChar).Value = cpfcnpj
                Else
                    cmdSelect.Parameters.Add("cpfcnpj", MySqlDbType.VarChar).Value = DBNull.Value
                End If

                Dim adpt As New MySqlDataAdapter(cmdSelect)
                dsSelect.EnforceConstraints = False
                adpt.Fill(dsSelect)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn_internet.Close()
                cmdSelect.Dispose()
            End Try
            ' When the fill failed, dsSelect has no table, so Tables(0) throws. The outer empty
            ' Catch then ends the method silently and leaves the grid unformatted.
            grid.DataSource = dsSelect
            ' DataTable.ToString returns the table name, which is what DataMember expects.
            grid.DataMember = dsSelect.Tables(0).ToString
            grid.Columns(0).HeaderText = "Nº Controle"
            grid.Columns(1).HeaderText = "CPF/CNPJ"
            grid.Columns(2).HeaderText = "Razão Social"
            grid.Columns(3).HeaderText = "Ano"
            grid.Columns(4).HeaderText = "Mês"
            grid.Columns(5).HeaderText = "Status NF"
            grid.Columns(6).HeaderText = "Data de Cancelamento"
            grid.Columns(7).HeaderText = "Data de Geração"
            grid.Columns(8).HeaderText = "Código"
            grid.Columns(9).HeaderText = "Valor Total"
            grid.Columns(10).HeaderText = "Valor Recolher"

            grid.Columns(0).Width = 55
            grid.Columns(1).Width = 100
            grid.Columns(2).Width = 250
            grid.Columns(3).Width = 40
            grid.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(4).Width = 70
            grid.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(5).Width = 40
            grid.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(6).Width = 75
            grid.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(7).Width = 75
            grid.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grid.Columns(8).Width = 100
            ' The codigo column stays in the data source for lookups but is hidden from the user.
            grid.Columns(8).Visible = False
            grid.Columns(9).Width = 80
            grid.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(10).Width = 80
            grid.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the "notaeletronica" row of tb_configuracao_web and connects to the remote database
    ''' with it. Only after a successful connection does it fill the grid through Consulta. It
    ''' returns "" on success, a configuration or connection message otherwise, and "Erro" if
    ''' anything throws.
    ''' </summary>
    Function Consultar(ByVal grid As DataGridView, ByVal cpfcnpj As String, ByVal ano_competencia As String, ByVal mes_competencia As String, ByVal status As String)
        Dim ConexaoLocal As String = ""

        Dim Host As String = ""
        Dim user As String = ""
        Dim pass As String = ""
        Dim data_base As String = ""
        Dim porta As String = ""

        Dim versao As String


        Dim erro As String = ""

        Try
            Dim dsLocal As New DataSet
            Dim daLocal As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            daLocal.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            daLocal.Fill(dsLocal)

            ' Only the first matching configuration row is used.
            If dsLocal.Tables(0).Rows.Count > 0 Then

                Dim drLocal As DataRow = dsLocal.Tables(0).Rows(0)

                Host = drLocal("host_name").ToString
                data_base = drLocal("data_base").ToString
                user = drLocal("usuario").ToString
                porta = drLocal("porta").ToString

                ' The stored password goes through Crypt before use, and its result must not be
                ' empty.
                pass = Crypt(drLocal("senha"))

                versao = drLocal("versao").ToString

                ' Host, database, user, password and version are all required, while the port may
                ' be empty. The version is only checked for presence.
                If Host = "" Or data_base = "" Or user = "" Or pass = "" Or versao = "" Then
                    erro = "Parâmetros de configuração inválido!"
                Else
                    ' ConectaInternet signals success with an empty string. Any other text is
                    ' passed back unchanged to the caller.
                    erro = ConectaInternet(Host, user, pass, data_base, porta)
                    If erro = "" Then
                        Consulta(grid, cpfcnpj, ano_competencia, mes_competencia, status)
                    End If
                End If
            Else
                erro = "Configurar conexão com o banco de dados web"
            End If

            Return erro
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Lists the items of one declaration in DataGridDetalhes. The rows are unbound, so the grid
    ''' must already define nine columns in the same order as the cells added below. The adapter
    ''' opens and closes conn_internet by itself when it is closed.
    ''' </summary>
    Sub AlimentaDetalhes(ByVal NumeroControle As Integer)
        Dim dsSelect As New DataSet

        FrmNotaEletronica_Declaracao.DataGridDetalhes.Rows.Clear()

        Dim cmdSelect As New MySqlDataAdapter("select numerocontrole, identrada, atividade, descricaoservico, aliquota, valorservico, issservico, cidadeservico,iss_tomador from itens_declaracao where numerocontrole = @numerocontrole", conn_internet)
        cmdSelect.SelectCommand.Parameters.Add("@numerocontrole", MySqlDbType.Int32).Value = NumeroControle
        cmdSelect.Fill(dsSelect)

        ' Clearing again after the query ensures only this declaration's items remain, even if
        ' rows were added during the fill.
        FrmNotaEletronica_Declaracao.DataGridDetalhes.Rows.Clear()

        ' Each value goes through ToString, so a database NULL appears as an empty cell rather
        ' than raising an error.
        For Each item As DataRow In dsSelect.Tables(0).Rows
            Dim linha As New DataGridViewRow()

            Dim textoNumeroControle As New DataGridViewTextBoxCell()
            textoNumeroControle.Value = item("numerocontrole").ToString
            linha.Cells.Add(textoNumeroControle)

            Dim textoIdEntrada As New DataGridViewTextBoxCell()
            textoIdEntrada.Value = item("identrada").ToString
            linha.Cells.Add(textoIdEntrada)

            Dim textoAtividade As New DataGridViewTextBoxCell()
            textoAtividade.Value = item("atividade").ToString
            linha.Cells.Add(textoAtividade)

            Dim textoDescricao As New DataGridViewTextBoxCell()
            textoDescricao.Value = item("descricaoservico").ToString
            linha.Cells.Add(textoDescricao)

            Dim textoAliquota As New DataGridViewTextBoxCell()
            textoAliquota.Value = item("aliquota").ToString
            linha.Cells.Add(textoAliquota)

            Dim textoValor As New DataGridViewTextBoxCell()
            textoValor.Value = item("valorservico").ToString
            linha.Cells.Add(textoValor)

            Dim textoIss As New DataGridViewTextBoxCell()
            textoIss.Value = item("issservico").ToString
            linha.Cells.Add(textoIss)

            Dim textoCidade As New DataGridViewTextBoxCell()
            textoCidade.Value = item("cidadeservico").ToString
            linha.Cells.Add(textoCidade)

            Dim textoRetido As New DataGridViewTextBoxCell()
            textoRetido.Value = item("iss_tomador").ToString
            linha.Cells.Add(textoRetido)

            FrmNotaEletronica_Declaracao.DataGridDetalhes.Rows.Add(linha)

            linha = Nothing


        Next
    End Sub


End Class
