Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Public Class dbNotaEletronica_Fiscaliza
    Public Sub Limpar()
        ' Resets every filter and result on the form, so the screen matches a fresh start: the
        ' provider field and registration picker are emptied, the reference date goes back to the
        ' current moment, the status list returns to its first entry, the provider counter reads
        ' zero and the grid loses all rows.
        FrmNotaEletronica_Fiscaliza.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_Fiscaliza.CmbCadFiscal.SelectedValue = -1
        FrmNotaEletronica_Fiscaliza.TxtDataLimite.Value = Now
        FrmNotaEletronica_Fiscaliza.CmbStatus.SelectedIndex = 0
        FrmNotaEletronica_Fiscaliza.TxtQtdPrestadores.Text = "0"
        FrmNotaEletronica_Fiscaliza.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no tax registration has the given CPF/CNPJ and an empty string when at
    ''' least one does, so an empty result means success.
    ''' </summary>
    Public Function BuscaCadastroFiscal(cpfcnpj As String)
        Dim sqlCmd As New SqlClient.SqlCommand("", conn)
        sqlCmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' A Nothing argument is sent as an empty string, so the count still runs and simply finds
        ' no match.
        sqlCmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        sqlCmd.Connection = conn
        ' The connection is opened only when closed and is closed again after the count.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim qtd As Integer = sqlCmd.ExecuteScalar
        conn.Close()
        If qtd = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Fills the registration picker with only the registrations whose notaeletronica flag is
    ''' 'Sim', sorted by company name; the picker shows razaosocial and returns cpfcnpj as its
    ''' selected value.
    ''' </summary>
    Public Sub AlimentaCadastroFiscal()
        Try
            Dim dta As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim tmptab As New DataSet
            dta.Fill(tmptab)
            FrmNotaEletronica_Fiscaliza.CmbCadFiscal.DataSource = tmptab.Tables(0).DefaultView
            FrmNotaEletronica_Fiscaliza.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_Fiscaliza.CmbCadFiscal.ValueMember = "cpfcnpj"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the web database settings from the local server, connects with them and, only on
    ''' success, runs Consultar to fill the grid; the result is an empty string on success or a
    ''' message to show the user.
    ''' </summary>
    Public Function Consulta(cpfcnpj As String, DataReferencia As Date, status As Integer, wativa As Boolean)
        Dim upd As String = ""
        Dim pbx_user As String = ""
        Dim pbx_pass As String = ""
        Dim pbx_bd As String = ""
        Dim pbx_port As String = ""
        Dim pbx_host As String = ""
        Dim pbx_versao As String = ""
        Dim wRet As String = ""
        Try
            Dim dta_pbx As DataSet = New DataSet
            ' The row named "notaeletronica" in tb_configuracao_web holds the host, database,
            ' user, port, password and version of the web database.
            Dim dta_conf_mysql As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            dta_conf_mysql.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            dta_conf_mysql.Fill(dta_pbx)
            If dta_pbx.Tables(0).Rows.Count > 0 Then
                Dim drow As DataRow = dta_pbx.Tables(0).Rows(0)
                pbx_host = drow("host_name").ToString
                pbx_bd = drow("data_base").ToString
                pbx_user = drow("usuario").ToString
                pbx_port = drow("porta").ToString
                ' The stored password goes through Crypt before use, and the empty check below
                ' tests Crypt's result, not the raw column.
                pbx_pass = Crypt(drow("senha"))
                pbx_versao = drow("versao").ToString
                ' Port is the only setting not checked here; an empty port still reaches
                ' ConectaInternet.
                If pbx_host = "" Or pbx_bd = "" Or pbx_user = "" Or pbx_pass = "" Or pbx_versao = "" Then
                    wRet = "Parâmetros de configuração inválido!"
                Else
                    ' ConectaInternet returns an empty string when the web connection is ready;
                    ' any other text becomes this method's result and Consultar is skipped.
                    wRet = ConectaInternet(pbx_host, pbx_user, pbx_pass, pbx_bd, pbx_port)
                    If wRet = "" Then
                        Consultar(cpfcnpj, DataReferencia, status, wativa)
                    End If
                End If
            Else
                wRet = "Configurar conexão com o banco de dados web"
            End If
            Consulta = wRet

        Catch ex As Exception
            ' Any exception in reading the settings, connecting or querying ends in the plain
            ' "Erro" result.
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the grid from the web database: one grouped query counts notes per provider up to
    ''' the limit date, then for each provider it looks up the last issue date on the web server and
    ''' the cancellation date on the local server before adding a grid row.
    ''' </summary>
    Public Sub Consultar(cpfcnpj As String, DataLimite As Date, status As Integer, wativa As Boolean)
        Try
            Dim wcpfcnpj As String = ""
            Dim wrazaosocial As String = ""
            Dim wdataemissao As Date
            Dim wqtd_notas_emitidas As Integer = 0
            Dim wqtd_dias_movimentacao As Integer = 0
            Dim wdata_cancelamento As String = ""
            Dim wqtd_prestadores As Integer = 0
            FrmNotaEletronica_Fiscaliza.GridItens.Rows.Clear()
            Dim dstable As New DataSet
            Dim sql_pbx As String
            ' Status 9 removes the status filter and keeps every note whose StatusNF is not null;
            ' any other value keeps only notes with that exact status.
            If status = 9 Then
                ' An empty CPF/CNPJ lists all providers; otherwise only that one.
                If cpfcnpj = "" Then
                    sql_pbx = "SELECT nota.cpfcnpj,cadfiscal.RAZAOSOCIAL,count(nota.CODIGONF) as qtd FROM notas_emitidas as nota,cadfiscal " +
                        "WHERE not StatusNF is null and nota.cpfcnpj = cadfiscal.cpfcnpj and date(nota.dataemissao) <= @data_limite group by nota.cpfcnpj,cadfiscal.RAZAOSOCIAL"
                Else
                    sql_pbx = "SELECT nota.cpfcnpj,cadfiscal.RAZAOSOCIAL,count(nota.CODIGONF) as qtd FROM notas_emitidas as nota,cadfiscal " +
                        "WHERE not StatusNF is null and nota.cpfcnpj = cadfiscal.cpfcnpj and date(nota.dataemissao) <= @data_limite and nota.cpfcnpj=@cpfcnpj group by nota.cpfcnpj,cadfiscal.RAZAOSOCIAL"
                End If
            Else
                If cpfcnpj = "" Then
                    sql_pbx = "SELECT nota.cpfcnpj,cadfiscal.RAZAOSOCIAL,count(nota.CODIGONF) as qtd FROM notas_emitidas as nota,cadfiscal " +
                        "WHERE nota.cpfcnpj = cadfiscal.cpfcnpj and date(nota.dataemissao) <= @data_limite and StatusNF=@status group by nota.cpfcnpj,cadfiscal.RAZAOSOCIAL"
                Else
                    sql_pbx = "SELECT nota.cpfcnpj,cadfiscal.RAZAOSOCIAL,count(nota.CODIGONF) as qtd FROM notas_emitidas as nota,cadfiscal " +
                        "WHERE nota.cpfcnpj = cadfiscal.cpfcnpj and date(nota.dataemissao) <= @data_limite and nota.cpfcnpj=@cpfcnpj and StatusNF=@status group by nota.cpfcnpj,cadfiscal.RAZAOSOCIAL"
                End If
            End If
            Dim SqlCmd_pbx As New MySqlCommand(sql_pbx, conn_internet)
            Try
                conn_internet.Open()
                ' Parameters are added only when their placeholder is in the chosen SQL text,
                ' following the same status and CPF/CNPJ tests used above.
                If status <> 9 Then
                    SqlCmd_pbx.Parameters.Add("status", MySqlDbType.Int32).Value = status
                End If
                SqlCmd_pbx.Parameters.Add("data_limite", MySqlDbType.Date).Value = DataLimite.ToString("yyyy-MM-dd hh:mm:ss")
                If cpfcnpj <> "" Then
                    SqlCmd_pbx.Parameters.Add("cpfcnpj", MySqlDbType.String, 14).Value = cpfcnpj
                End If
                Dim dta_pbx As MySqlDataAdapter = New MySqlDataAdapter(SqlCmd_pbx)
                dstable.EnforceConstraints = False
                dta_pbx.Fill(dstable)
                For Each drow As DataRow In dstable.Tables(0).Rows
                    wcpfcnpj = drow("cpfcnpj").ToString
                    wrazaosocial = drow("razaosocial").ToString
                    ' The count is read as text and converted to Integer when assigned.
                    wqtd_notas_emitidas = drow("qtd").ToString
                    'Recupera a data da última emissão
                    Dim sqlCmd_UltimaNota As New MySqlCommand("", conn_internet)
                    ' The last issue date uses the same date limit and status filter as the count,
                    ' so it describes the same set of notes.
                    sql_pbx = "Select max(dataemissao) from notas_emitidas WHERE cpfcnpj = @cpfcnpj and date(dataemissao) <= @data_limite"
                    If status <> 9 Then
                        sql_pbx += " and statusnf = @status"
                    Else
                        sql_pbx += " and not statusnf is null"
                    End If
                    sqlCmd_UltimaNota.CommandText = sql_pbx
                    sqlCmd_UltimaNota.Parameters.Add("cpfcnpj", MySqlDbType.String, 14).Value = wcpfcnpj
                    sqlCmd_UltimaNota.Parameters.Add("data_limite", MySqlDbType.Date).Value = DataLimite.ToString("yyyy-MM-dd hh:mm:ss")
                    If status <> 9 Then
                        sqlCmd_UltimaNota.Parameters.Add("status", MySqlDbType.Int32).Value = status
                    End If
                    sqlCmd_UltimaNota.Connection = conn_internet
                    If Not IsDBNull(sqlCmd_UltimaNota.ExecuteScalar) Then
                        wdataemissao = sqlCmd_UltimaNota.ExecuteScalar
                    Else
                        ' With no matching note the last issue date falls back to today, which
                        ' makes the day count below the gap between today and the limit date.
                        wdataemissao = Date.Now.Date
                    End If
                    sqlCmd_UltimaNota = Nothing
                    Dim sqlCmd As New SqlClient.SqlCommand("", conn)
                    sqlCmd.CommandText = "Select data_cancelamento from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj"
                    sqlCmd.Parameters.Add("cpfcnpj", SqlDbType.VarChar, 14).Value = wcpfcnpj
                    sqlCmd.Connection = conn
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    ' A null cancellation date becomes an empty string, which later means the
                    ' registration is still active.
                    If Not IsDBNull(sqlCmd.ExecuteScalar) Then
                        wdata_cancelamento = sqlCmd.ExecuteScalar
                    Else
                        wdata_cancelamento = ""
                    End If
                    conn.Close()
                    sqlCmd = Nothing
                    'Calcula a quantidade de dias
                    wqtd_dias_movimentacao = DateDiff(DateInterval.Day, wdataemissao, DataLimite)
                    ' When only active registrations are wanted, a provider with any cancellation
                    ' date is skipped and not counted; every other provider gets a row.
                    If wativa And wdata_cancelamento <> "" Then
                    Else
                        ' Mid keeps the first ten characters of the date's text form as the shown
                        ' last issue date.
                        AdicionaItem(wcpfcnpj, wrazaosocial, wqtd_notas_emitidas, Mid(wdataemissao, 1, 10), wqtd_dias_movimentacao, wdata_cancelamento)
                        wqtd_prestadores += 1
                    End If
10:
                Next
            Catch ex1 As OleDbException
                Throw New Exception("Erro BD : " & ex1.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs even after an error, so the counter shows how many rows were added before
                ' the failure.
                FrmNotaEletronica_Fiscaliza.TxtQtdPrestadores.Text = wqtd_prestadores
                conn_internet.Close()
                SqlCmd_pbx.Dispose()
            End Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds one grid row whose six text cells go in this order: CPF/CNPJ, company name, note
    ''' count, last issue date, days without issuing and the situation text; Consultar passes the
    ''' cancellation date as that situation.
    ''' </summary>
    Public Sub AdicionaItem(cpfcnpj As String, razaosocial As String, qtd_notas_emitidas As Integer, dt_ultima_nota As String, qtd_dias_movimentacao As Integer, situacao As String)
        Dim wrow As New DataGridViewRow
        Dim wText1 As DataGridViewCell = New DataGridViewTextBoxCell()
        wText1.Value = cpfcnpj
        wrow.Cells.Add(wText1)
        Dim wText2 As DataGridViewCell = New DataGridViewTextBoxCell()
        wText2.Value = razaosocial
        wrow.Cells.Add(wText2)
        Dim wText3 As DataGridViewCell = New DataGridViewTextBoxCell()
        wText3.Value = qtd_notas_emitidas
        wrow.Cells.Add(wText3)
        Dim wText4 As DataGridViewCell = New DataGridViewTextBoxCell()
        wText4.Value = dt_ultima_nota
        wrow.Cells.Add(wText4)
        Dim wText5 As DataGridViewCell = New DataGridViewTextBoxCell()
        wText5.Value = qtd_dias_movimentacao
        wrow.Cells.Add(wText5)
        Dim wText6 As DataGridViewCell = New DataGridViewTextBoxCell()
        wText6.Value = situacao
        wrow.Cells.Add(wText6)
        ' Each cell is added in column order, so the grid's columns must follow the same order.
        FrmNotaEletronica_Fiscaliza.GridItens.Rows.Add(wrow)
        wrow = Nothing
    End Sub

    ''' <summary>
    ''' Inserts one provider's result into tb_tmp_nota_fiscaliza, with the dates stored as the text
    ''' they are given.
    ''' </summary>
    Public Sub GravarTemp(CpfCnpj As String, RazaoSocial As String, NumNotasEmitidas As Integer, DataUltimaEmissao As String, DiasSemEmissao As Integer, DataEncerramento As String)
        Try
            Dim sqlCmdInc As New SqlClient.SqlCommand("", conn)
            sqlCmdInc.CommandText = "INSERT INTO tb_tmp_nota_fiscaliza (CpfCnpj, RazaoSocial, NumNotasEmitidas, " &
                                    "DataUltimaEmissao, DiasSemEmissao, DataEncerramento) " &
                                    "VALUES (@CpfCnpj, @RazaoSocial, @NumNotasEmitidas, @DataUltimaEmissao, @DiasSemEmissao, @DataEncerramento)"
            sqlCmdInc.Parameters.Add("@CpfCnpj", SqlDbType.VarChar).Value = CpfCnpj
            sqlCmdInc.Parameters.Add("@RazaoSocial", SqlDbType.VarChar).Value = RazaoSocial
            sqlCmdInc.Parameters.Add("@NumNotasEmitidas", SqlDbType.Int).Value = NumNotasEmitidas
            sqlCmdInc.Parameters.Add("@DataUltimaEmissao", SqlDbType.VarChar).Value = DataUltimaEmissao
            sqlCmdInc.Parameters.Add("@DiasSemEmissao", SqlDbType.Int).Value = DiasSemEmissao
            sqlCmdInc.Parameters.Add("@DataEncerramento", SqlDbType.VarChar).Value = DataEncerramento
            sqlCmdInc.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            sqlCmdInc.ExecuteScalar()
            conn.Close()
        Catch ex As Exception
            ' A failed insert only shows a message naming the company, and the caller carries on.
            MsgBox("Erro ao inserir registro do usuario " &
                    RazaoSocial & " no banco de dados: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every row of tb_tmp_nota_fiscaliza, so rows written by GravarTemp afterwards start
    ''' from an empty table.
    ''' </summary>
    Public Sub ExcluirTemp()
        Try
            Dim sqlCmdExc As New SqlClient.SqlCommand("", conn)
            sqlCmdExc.CommandText = "DELETE FROM tb_tmp_nota_fiscaliza"
            sqlCmdExc.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            sqlCmdExc.ExecuteScalar()
            conn.Close()
        Catch ex As Exception
            ' A failed delete is reported by a message only, leaving the old rows in place.
            MsgBox("Erro ao deletar tabela temporária: " & ex.Message)
        End Try
    End Sub

End Class
