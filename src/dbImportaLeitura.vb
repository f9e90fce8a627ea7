Imports MySql.Data.MySqlClient.MySqlConnection
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Data

Public Class dbImportaLeitura

    ''' <summary>
    ''' Resets the import form: the year comes from WkExercicio, the month is "01", the path is
    ''' cleared, and the reader combo's SelectedValue is set to -1.
    ''' </summary>
    Public Sub Limpar()
        FrmImportaLeitura.TxtExercicio.Text = WkExercicio
        FrmImportaLeitura.TxtMes.Text = "01"
        FrmImportaLeitura.TxtCaminho.Text = ""
        FrmImportaLeitura.CmbCodigo_Leiturista.SelectedValue = -1
    End Sub

    ''' <summary>
    ''' Binds the reader combo to tb_leiturista_agua, ordered by name. Each item shows "codigo -
    ''' nome" through the computed column coluna12 and uses codigo as its value. Any error is
    ''' shown to the user, and the combo stays as it was.
    ''' </summary>
    Public Sub AlimentaLeiturista()

        Try

            Dim strsql As String
            Dim adapter As SqlDataAdapter
            Dim dt As DataSet


            'MONTAGEM DA CONSULTA DO GRID
            strsql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(nome as varchar(max))) as coluna12 FROM tb_leiturista_agua order by nome"

            adapter = New SqlDataAdapter(strsql, conn)
            dt = New DataSet
            adapter.Fill(dt)
            FrmImportaLeitura.CmbCodigo_Leiturista.DataSource = dt.Tables(0).DefaultView
            FrmImportaLeitura.CmbCodigo_Leiturista.DisplayMember = "coluna12"
            FrmImportaLeitura.CmbCodigo_Leiturista.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Opens the handheld SQLite file at caminho and reads each tblCadastro row that has a current
    ''' reading or an anomaly, in property order. For each row it derives consumption and the days
    ''' since the previous stored reading, then saves through Gravar. It returns "" when the loop
    ''' ends, including after the user cancels, and "Erro" on any exception. Nothing runs in a
    ''' transaction, so rows saved before a failure or a cancel stay saved.
    ''' </summary>
    Public Function Importar(ByVal exercicio As Integer, ByVal mes As Integer, ByVal caminho As String, ByVal Leiturista As Integer)
        Try
            Dim data_leitura As Date
            Dim cadastro, Leitura_Anterior, Leitura As Double
            Dim consumo, Codigo_Anormalidade As Integer
            Dim WkLeiturista As String = ""
            Dim WkTotalDias As Integer = 0



            Dim connStr = "Data Source= " & caminho & ";Version=3;New=True;Compress=True;"
            Dim SQLConn As New SQLiteConnection(connStr)
            Dim Ds As New DataSet
            Dim Da As New SQLiteDataAdapter("Select * from tblCadastro where leitura_atual > 0 OR anormalidade > 0 order by cadastro", SQLConn)

            Da.Fill(Ds)

            Dim Row As DataRow

            For Each Row In Ds.Tables(0).Rows

                ' Repeats the SQL filter in code. Comparing ToString with 0 relies on VB's
                ' implicit conversion of the text to a number.
                If Row.Item("leitura_atual").ToString <> 0 Or Row.Item("anormalidade").ToString <> 0 Then

                    Codigo_Anormalidade = Row.Item("anormalidade").ToString
                    cadastro = Row.Item("cadastro").ToString

                    ' data_leitura is declared outside the loop, so a row with an empty date
                    ' is skipped rather than saved with a date that is not its own.
                    If Row.Item("data_leitura") <> "" Then
                        data_leitura = Row.Item("data_leitura").ToString
                    Else
                        Continue For
                    End If

                    Leitura_Anterior = Row.Item("leitura_anterior").ToString
                    Leitura = Row.Item("leitura_atual").ToString


                    ' The out-of-period prompt appears at most once per import. Yes sets
                    ' WkLeiturista to "S", so later mismatches pass without asking. No exits the
                    ' loop, and Importar still returns "".
                    If Month(data_leitura) <> mes Or Year(data_leitura) <> exercicio Then
                        If WkLeiturista = "" Then
                            If MsgBox("Leiturista efetuou a Leitura no Exercicio ou Mês Diferente da Referência, Continuar?", vbYesNo) = MsgBoxResult.Yes Then
                                WkLeiturista = "S"
                            Else
                                MsgBox("Operação Cancelada!")
                                Exit For
                            End If
                        End If
                    End If

                    ' Consumption is the current reading minus the previous one, floored at 0 when
                    ' the meter reads lower. For example, 1520 after 1480 gives 40, and 1400 after
                    ' 1480 gives 0. Assigning the Double difference to an Integer rounds it.
                    If Leitura < Leitura_Anterior Then
                        consumo = 0
                    Else
                        consumo = Leitura - Leitura_Anterior

                    End If

                    ' This runs after consumption is computed. For example, anomaly 3 with reading
                    ' 0 and previous reading 1480 stores 1480 as the reading and 0 as the
                    ' consumption.
                    If Codigo_Anormalidade > 0 And Leitura = 0 Then
                        Leitura = Leitura_Anterior
                    End If

                    WkTotalDias = BuscaLeituraAnterior(exercicio, mes, cadastro, data_leitura)

                    Gravar(exercicio, mes, cadastro, data_leitura, Leitura, consumo, Codigo_Anormalidade, Leiturista, Leitura_Anterior, WkTotalDias)
                End If

                ' Lets the form process its messages between rows, so the window keeps repainting
                ' during a long import.
                My.Application.DoEvents()
            Next

            Return ""

        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Finds the latest stored reading for the property strictly before the given year and month,
    ''' sorting by year and then month descending. For example, with exercicio 2024 and mes 1, a
    ''' December 2023 row qualifies. It returns the days from that row's dataleitura to DataLeitura,
    ''' so 10 March to 12 April gives 33. With no earlier row, Rows(0) throws and the result is 0.
    ''' </summary>
    Public Function BuscaLeituraAnterior(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal DataLeitura As Date)
        Dim dias As Integer = 0
        Try
            Dim dt As DataSet
            dt = New DataSet
            Dim adapter As New SqlDataAdapter("Select top 1 * from tb_cadleitura_agua where cadastro = @cadastro and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) Order by exercicio desc,mes desc", conn)

            adapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            adapter.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            adapter.Fill(dt)

            Dim dr = dt.Tables(0).Rows(0)
            dias = DateDiff("d", dr("dataleitura").ToString, DataLeitura)
            Return dias
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Uses the same lookup as BuscaLeituraAnterior but returns that row's leitura instead of a day
    ''' count. When no earlier row exists, 0 comes from the exception handler.
    ''' </summary>
    Public Function BuscaLeituraAnterior1(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)

        Dim leit As Integer = 0
        Try
            Dim dt As DataSet
            dt = New DataSet
            Dim adapter As New SqlDataAdapter("Select top 1 * from tb_cadleitura_agua where cadastro = @cadastro and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) Order by exercicio desc,mes desc", conn)

            adapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            adapter.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            adapter.Fill(dt)

            Dim dr = dt.Tables(0).Rows(0)
            If dt.Tables(0).Rows.Count > 0 Then
                leit = dr("leitura").ToString
            Else
                leit = 0
            End If

            Return leit
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Upserts one reading keyed by exercicio, mes and cadastro. A count decides between INSERT and
    ''' UPDATE. Only the INSERT sets data_inclusao and usuario, so an update keeps the original
    ''' creation stamp. The key parameters added for the count stay on the command and are reused by
    ''' either statement.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal dataleitura As Date, ByVal leitura As Integer, ByVal consumo As Integer, ByVal codigo_anormalidade As Integer, ByVal codigo_leiturista As Integer, ByVal leitura_anterior As Double, ByVal total_dias As Integer)


        Dim local As New SqlCommand("", conn)

        local.CommandText = "Select count(*) from tb_cadleitura_agua WHERE exercicio = @exercicio and mes = @mes and cadastro = @cadastro"
        local.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        local.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        local.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        local.Connection = conn
        ' The shared conn is opened only when closed and is closed again after each statement, so
        ' every method here leaves it closed when it succeeds.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim achou As Integer = local.ExecuteScalar ' metodo utilizada para selects que retornam só 1 linha e 1 coluna
        conn.Close()
        If achou = 0 Then
            local.CommandText = "INSERT INTO tb_cadleitura_agua(exercicio,mes,cadastro,dataleitura,leitura,consumo,codigo_anormalidade,codigo_leiturista,leitura_anterior,total_dias,data_inclusao,usuario) VALUES (@exercicio,@mes,@cadastro,@dataleitura,@leitura,@consumo,@codigo_anormalidade,@codigo_leiturista,@leitura_anterior,@total_dias,@data_inclusao,@usuario)"
            local.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now
            local.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        Else
            local.CommandText = "UPDATE tb_cadleitura_agua SET dataleitura=@dataleitura,leitura=@leitura,consumo=@consumo,codigo_anormalidade=@codigo_anormalidade,codigo_leiturista=@codigo_leiturista,leitura_anterior=@leitura_anterior,total_dias=@total_dias " & _
            "WHERE exercicio = @exercicio and mes = @mes and cadastro = @cadastro"
        End If

        ' These parameters are shared by INSERT and UPDATE, so they are added after the branch.
        ' leitura_anterior arrives as a Double but is sent as Int.
        local.Parameters.Add("@dataleitura", SqlDbType.Date).Value = dataleitura
        local.Parameters.Add("@leitura", SqlDbType.Int).Value = leitura
        local.Parameters.Add("@consumo", SqlDbType.Int).Value = consumo
        local.Parameters.Add("@codigo_anormalidade", SqlDbType.Int).Value = codigo_anormalidade
        local.Parameters.Add("@codigo_leiturista", SqlDbType.Int).Value = codigo_leiturista
        local.Parameters.Add("@leitura_anterior", SqlDbType.Int).Value = leitura_anterior
        local.Parameters.Add("@total_dias", SqlDbType.Int).Value = total_dias

        If conn.State = ConnectionState.Closed Then conn.Open()
        local.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Records one import attempt in tb_importacao_leitura. It stores the reference year and month,
    ''' the reader, the file path, the current WkCodUsuario and the current time. erro_importacao is
    ''' sent as a single character.
    ''' </summary>
    Public Sub Grava(ByVal ano_referencia As Integer, ByVal mes_referencia As Integer, ByVal leiturista As Integer, ByVal caminho As String, ByVal erro_importacao As String)

        Dim local As New SqlCommand("", conn)


        local.CommandText = "INSERT INTO tb_importacao_leitura(ano_referencia,mes_referencia,leiturista,caminho,usuario,importado,erro_importacao) VALUES (@ano_referencia,@mes_referencia,@leiturista,@caminho,@usuario,@importado,@erro_importacao)"

        local.Parameters.Add("@ano_referencia", SqlDbType.Int).Value = ano_referencia
        local.Parameters.Add("@mes_referencia", SqlDbType.Int).Value = mes_referencia
        local.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
        local.Parameters.Add("@caminho", SqlDbType.VarChar, 255).Value = caminho
        local.Parameters.Add("@importado", SqlDbType.DateTime).Value = Now
        local.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        local.Parameters.Add("@erro_importacao", SqlDbType.VarChar, 1).Value = erro_importacao

        If conn.State = ConnectionState.Closed Then conn.Open()
        local.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Counts the readings stored for a year and month across all properties. It uses the same
    ''' open, execute, close pattern as Gravar and returns the count.
    ''' </summary>
    Public Function Conta(ByVal exercicio As Integer, ByVal mes As Integer)

        Dim local As New SqlCommand("", conn)

        local.CommandText = "Select count(*) from tb_cadleitura_agua WHERE exercicio = @exercicio and mes = @mes"
        local.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        local.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        local.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim achou As Integer = local.ExecuteScalar ' metodo utilizada para selects que retornam só 1 linha e 1 coluna
        conn.Close()
        Return achou

    End Function

End Class
