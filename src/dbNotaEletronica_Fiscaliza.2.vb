' Drives a screen that monitors electronic invoice issuing. It fills the provider combo from the
' local SQL Server register on conn. It then reads web connection settings and, for each provider,
' queries a MySQL invoice database on conn_internet. The grid shows each provider's note count,
' last emission date, days without emission and closure date. Consulta must run first, because it
' loads the settings and calls ConectaInternet before Consultar uses conn_internet. GravarTemp and
' ExcluirTemp fill and empty a local scratch table, and Limpar resets the form.
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Public Class dbNotaEletronica_Fiscaliza

    ''' <summary>
    ''' Resets every filter to its default: empty document, today as the cutoff, the first status
    ''' entry and a zero provider count; it also empties the grid.
    ''' </summary>
    Public Sub Limpar()
        FrmNotaEletronica_Fiscaliza.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_Fiscaliza.CmbCadFiscal.SelectedValue = -1
        FrmNotaEletronica_Fiscaliza.TxtDataLimite.Value = Now
        FrmNotaEletronica_Fiscaliza.CmbStatus.SelectedIndex = 0
        FrmNotaEletronica_Fiscaliza.TxtQtdPrestadores.Text = "0"
        FrmNotaEletronica_Fiscaliza.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no register row has this CPF/CNPJ and an empty string otherwise; a
    ''' Nothing argument is searched as "". The shared conn is opened only if it is closed, and it
    ''' is closed afterwards either way.
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim Qtd As Integer
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Qtd = cmd.ExecuteScalar
        conn.Close()
        ' COUNT(*) always yields one row, so Qtd is zero rather than DBNull when nothing matches.
        If Qtd = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    Public Sub AlimentaCadastroFiscal()
        Try
            ' Only registers flagged for electronic invoices are loaded, sorted by name; the combo
            ' shows razaosocial and yields cpfcnpj as its SelectedValue.
            Dim COMANDO_SQL = "select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial"
            Dim dp As New SqlDataAdapter(COMANDO_SQL, conn)
            Dim tabela As New DataSet
            dp.Fill(tabela)

            FrmNotaEletronica_Fiscaliza.CmbCadFiscal.DataSource = tabela.Tables(0).DefaultView
            FrmNotaEletronica_Fiscaliza.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_Fiscaliza.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception
            ' On error a message box is shown and the combo keeps whatever binding it had before.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" when ConectaInternet succeeded and Consultar was run. It returns a message when
    ''' the settings row is missing or incomplete, ConectaInternet's own text when that call fails,
    ''' and "Erro" on any exception. Errors inside Consultar never reach this result.
    ''' </summary>
    Public Function Consulta(ByVal cpfcnpj As String, ByVal DataReferencia As Date, ByVal status As Integer, ByVal wativa As Boolean)
        Try
            Dim host_name = ""
            Dim usuario = ""
            Dim senha = ""
            Dim data_base = ""
            Dim porta = ""
            Dim versao As String
            Dim Resultado As String = ""

            ' LER CONFIGURACAO DE CONEXAO COM INTERNET -- INICIO
            ' CONECTAR COM A INTERNET -- INICIO

            Dim Dt_Table As New DataSet

            ' Settings come from the single row named "notaeletronica"; only the first matching
            ' row is used.
            Dim SqlDTA_Table As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            SqlDTA_Table.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            SqlDTA_Table.Fill(Dt_Table)

            If Dt_Table.Tables(0).Rows.Count > 0 Then

                Dim dr As DataRow = Dt_Table.Tables(0).Rows(0)

                host_name = dr("host_name").ToString
                data_base = dr("data_base").ToString
                usuario = dr("usuario").ToString
                porta = dr("porta").ToString
                ' The stored password passes through Crypt before it is used to connect.
                senha = Crypt(dr("senha"))
                versao = dr("versao").ToString

                ' porta is the one setting allowed to be empty; the other five must all be filled.
                If host_name = "" Or data_base = "" Or usuario = "" Or senha = "" Or versao = "" Then
                    Resultado = "Parâmetros de configuração inválido!"
                Else
                    ' Conectando com a internet

                    Resultado = ConectaInternet(host_name, usuario, senha, data_base, porta)

                    ' ConectaInternet reports success with an empty string, the same convention
                    ' this function uses for its own result.
                    If Resultado = "" Then
                        Consultar(cpfcnpj, DataReferencia, status, wativa)
                    End If

                End If

            Else
                Resultado = "Configurar conexão com o banco de dados web"
            End If

            Return Resultado

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Builds one grouped count query per provider on the web database, then runs two lookups for
    ''' each provider row: the latest emission on conn_internet and the closure date on conn. Each
    ''' result becomes a grid row, subject to the wativa filter.
    ''' </summary>
    Public Sub Consultar(ByVal cpfcnpj As String, ByVal DataLimite As Date, ByVal status As Integer, ByVal wativa As Boolean)

        Try

            Dim CpfCnpjEmitidas As String = ""
            Dim RazaoSocialEmitidas As String = ""
            Dim QtdNotasEmitidas As Integer = 0
            Dim DtUltimaNota As Date
            Dim DiasSemEmissao As Integer = 0
            Dim Encerramento As String = ""

            Dim QtdNotasApresentadas As Integer = 0

            FrmNotaEletronica_Fiscaliza.GridItens.Rows.Clear()

            Dim Tabela As New DataSet
            Dim SQL As String
            ' Status 9 means every status, and then the only status condition is a non-null
            ' StatusNF. An empty cpfcnpj drops the provider condition, which gives four query
            ' variants.
            If status = 9 Then ' Todos
                If cpfcnpj = "" Then
                    SQL = "SELECT nota.cpfcnpj,cadfiscal.RAZAOSOCIAL,count(nota.CODIGONF) as qtd" & _
                          " FROM notas_emitidas as nota,cadfiscal" & _
                          " WHERE not StatusNF is null and nota.cpfcnpj = cadfiscal.cpfcnpj and date(nota.dataemissao) <= @data_limite" & _
                          " group by nota.cpfcnpj,cadfiscal.RAZAOSOCIAL"
                Else
                    SQL = "SELECT nota.cpfcnpj,cadfiscal.RAZAOSOCIAL,count(nota.CODIGONF) as qtd" & _
                          " FROM notas_emitidas as nota,cadfiscal" & _
                          " WHERE not StatusNF is null and nota.cpfcnpj = cadfiscal.cpfcnpj and date(nota.dataemissao) <= @data_limite and nota.cpfcnpj=@cpfcnpj" & _
                          " group by nota.cpfcnpj,cadfiscal.RAZAOSOCIAL"
                End If
            Else
                If cpfcnpj = "" Then
                    SQL = "SELECT nota.cpfcnpj,cadfiscal.RAZAOSOCIAL,count(nota.CODIGONF) as qtd" & _
                          " FROM notas_emitidas as nota,cadfiscal" & _
                          " WHERE nota.cpfcnpj = cadfiscal.cpfcnpj and date(nota.dataemissao) <= @data_limite and StatusNF=@status" & _
                          " group by nota.cpfcnpj,cadfiscal.RAZAOSOCIAL"
                Else
                    SQL = "SELECT nota.cpfcnpj,cadfiscal.RAZAOSOCIAL,count(nota.CODIGONF) as qtd" & _
                          " FROM notas_emitidas as nota,cadfiscal" & _
                          " WHERE nota.cpfcnpj = cadfiscal.cpfcnpj and date(nota.dataemissao) <= @data_limite and nota.cpfcnpj=@cpfcnpj and StatusNF=@status" & _
                          " group by nota.cpfcnpj,cadfiscal.RAZAOSOCIAL"
                End If
            End If
            Dim oCmd As New MySqlCommand(SQL, conn_internet)
            Try
                conn_internet.Open()
                ' Parameters are added only when the chosen query text contains them, matching the
                ' four variants above.
                If status <> 9 Then
                    oCmd.Parameters.Add("status", MySqlDbType.Int32).Value = status
                End If
                ' The cutoff is sent as formatted text, and every query compares it with
                ' date(dataemissao).
                oCmd.Parameters.Add("data_limite", MySqlDbType.Date).Value = DataLimite.ToString("yyyy-MM-dd HH:mm:ss")
                If cpfcnpj <> "" Then
                    oCmd.Parameters.Add("cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
                End If

                Dim oDta As New MySqlDataAdapter(oCmd)
                Tabela.EnforceConstraints = False
                oDta.Fill(Tabela)

                For Each dr As DataRow In Tabela.Tables(0).Rows
                    CpfCnpjEmitidas = dr("cpfcnpj").ToString
                    RazaoSocialEmitidas = dr("razaosocial").ToString
                    ' The count goes through ToString and back to Integer by implicit conversion.
                    QtdNotasEmitidas = dr("qtd").ToString

                    ' Qtd Notas Emitidas - Fim

                    ' Data Última Emissão - Inicio
                    Dim cmd As New MySqlCommand("", conn_internet)
                    ' This compares only date(dataemissao) with the cutoff, as the count
                    ' query does.
                    SQL = "Select max(dataemissao) from notas_emitidas WHERE cpfcnpj = @cpfcnpj and date(dataemissao) <= @data_limite"
                    ' Applies the same status condition as the count query, so the latest date is
                    ' taken over the same notes that were counted.
                    If status <> 9 Then
                        SQL &= " and statusnf = @status"
                    Else
                        SQL &= " and not statusnf is null"
                    End If
                    cmd.CommandText = SQL
                    cmd.Parameters.Add("cpfcnpj", MySqlDbType.VarChar, 14).Value = CpfCnpjEmitidas
                    cmd.Parameters.Add("data_limite", MySqlDbType.Date).Value = DataLimite.ToString("yyyy-MM-dd HH:mm:ss")
                    If status <> 9 Then
                        cmd.Parameters.Add("status", MySqlDbType.Int32).Value = status
                    End If
                    cmd.Connection = conn_internet
                    ' ExecuteScalar runs once for the DBNull test and again to read the value.
                    ' When no date is found, today is used, so the day count is then measured from
                    ' today.
                    If IsDBNull(cmd.ExecuteScalar) = False Then
                        DtUltimaNota = cmd.ExecuteScalar
                    Else
                        DtUltimaNota = Date.Now.Date
                    End If
                    cmd = Nothing
                    ' Data Última Emissão - Fim


                    ' Encerramento - Inicio
                    Dim cmd5 As New SqlCommand("", conn)
                    ' The closure date comes from the local register rather than the web database;
                    ' conn is opened and closed again for every provider.
                    cmd5.CommandText = "Select data_cancelamento from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj"
                    cmd5.Parameters.Add("cpfcnpj", SqlDbType.VarChar, 14).Value = CpfCnpjEmitidas
                    cmd5.Connection = conn
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    If IsDBNull(cmd5.ExecuteScalar) = False Then
                        Encerramento = cmd5.ExecuteScalar
                    Else
                        Encerramento = ""
                    End If
                    conn.Close()
                    cmd5 = Nothing
                    ' Encerramento - Fim



                    ' Dias Sem Emissão - Inicio
                    DiasSemEmissao = DateDiff(DateInterval.Day, DtUltimaNota, DataLimite)
                    ' Dias Sem Emissão - Fim

                    If wativa = True And Encerramento <> "" Then
                    Else
                        ' Reached only when wativa is False or the provider has no closure date,
                        ' so wativa True hides closed providers. DiasSemEmissao is the day count
                        ' from the last emission to DataLimite; a last emission ten days before
                        ' the cutoff gives 10. Mid keeps the first ten characters of the date's
                        ' culture-dependent text, which is the date part in a dd/MM/yyyy culture.
                        AdicionaItem(CpfCnpjEmitidas, RazaoSocialEmitidas, QtdNotasEmitidas, Mid(DtUltimaNota, 1, 10), DiasSemEmissao, Encerramento)
                        QtdNotasApresentadas = QtdNotasApresentadas + 1
                    End If
10:
                Next


            Catch OleDbex As OleDbException
                ' The wrapped exception is caught by the outer empty Catch, so nothing reaches the
                ' caller.
                Throw New Exception("Erro BD : " & OleDbex.Message)
            Catch ex As Exception
                ' Any other error stops the loop, and the rows already added stay in the grid.
                MsgBox(ex.Message)
            Finally
                ' Runs even after a failure, so the label shows how many rows were added before
                ' it.
                FrmNotaEletronica_Fiscaliza.TxtQtdPrestadores.Text = QtdNotasApresentadas
                conn_internet.Close()
                oCmd.Dispose()
            End Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Cells are added in a fixed order: document, name, count, last date, days, closure. The
    ''' grid's columns must follow that same order.
    ''' </summary>
    Public Sub AdicionaItem(ByVal cpfcnpj As String, ByVal razaosocial As String, ByVal qtd_notas_emitidas As Integer, ByVal dt_ultima_nota As String, ByVal qtd_dias_movimentacao As Integer, ByVal situacao As String)
        Dim newRow As New DataGridViewRow
        newRow.Cells.Add(New DataGridViewTextBoxCell With {.Value = cpfcnpj})
        newRow.Cells.Add(New DataGridViewTextBoxCell With {.Value = razaosocial})
        newRow.Cells.Add(New DataGridViewTextBoxCell With {.Value = qtd_notas_emitidas})
        newRow.Cells.Add(New DataGridViewTextBoxCell With {.Value = dt_ultima_nota})
        newRow.Cells.Add(New DataGridViewTextBoxCell With {.Value = qtd_dias_movimentacao})
        newRow.Cells.Add(New DataGridViewTextBoxCell With {.Value = situacao})


        FrmNotaEletronica_Fiscaliza.GridItens.Rows.Add(newRow)
        newRow = Nothing
    End Sub

    ''' <summary>
    ''' Inserts one grid line into the local scratch table. Dates travel as text, so
    ''' DataUltimaEmissao keeps the ten-character form shown in the grid.
    ''' </summary>
    Public Sub GravarTemp(ByVal CpfCnpj As String, ByVal RazaoSocial As String, ByVal NumNotasEmitidas As Integer, ByVal DataUltimaEmissao As String, ByVal DiasSemEmissao As Integer, ByVal DataEncerramento As String)
        Try
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "INSERT INTO tb_tmp_nota_fiscaliza (CpfCnpj, RazaoSocial, NumNotasEmitidas, DataUltimaEmissao, DiasSemEmissao, DataEncerramento) VALUES (@CpfCnpj, @RazaoSocial, @NumNotasEmitidas, @DataUltimaEmissao, @DiasSemEmissao, @DataEncerramento)"
            cmd.Parameters.Add("@CpfCnpj", SqlDbType.VarChar).Value = CpfCnpj
            cmd.Parameters.Add("@RazaoSocial", SqlDbType.VarChar).Value = RazaoSocial
            cmd.Parameters.Add("@NumNotasEmitidas", SqlDbType.Int).Value = NumNotasEmitidas
            cmd.Parameters.Add("@DataUltimaEmissao", SqlDbType.VarChar).Value = DataUltimaEmissao
            cmd.Parameters.Add("@DiasSemEmissao", SqlDbType.Int).Value = DiasSemEmissao
            cmd.Parameters.Add("@DataEncerramento", SqlDbType.VarChar).Value = DataEncerramento
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' ExecuteScalar only runs the insert here, and its return value is ignored.
            cmd.ExecuteScalar()
            conn.Close()
        Catch ex As Exception
            ' A failed insert is reported by provider name and does not stop the caller from
            ' trying the next row.
            MsgBox("Erro ao inserir registro do usuario " & RazaoSocial & " no banco de dados: " & ex.Message)
        End Try
    End Sub

    Public Sub ExcluirTemp()
        Try
            Dim cmd As New SqlCommand("", conn)

            ' Removes every row, so nothing written by earlier GravarTemp calls remains.
            cmd.CommandText = "DELETE FROM tb_tmp_nota_fiscaliza"
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            cmd.ExecuteScalar()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao deletar tabela temporária: " & ex.Message)
        End Try
    End Sub

End Class
