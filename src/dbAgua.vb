Imports System.Data.SqlClient
Imports System.Data.Common
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.Windows.Forms
Imports DevExpress.XtraCharts

''' <summary>
''' Screen logic for water consumption exemptions. It works directly on the controls of
''' FrmAguaIsencao and on the shared connection conn. Records are never removed: a deletion only
''' stamps who deleted them and when.
''' </summary>
Public Class dbAguaIsencao
    ''' <summary>
    ''' Puts the form back to a blank new record: empty code and fields, both validity dates set to
    ''' today, and the consumption and validity groups enabled again.
    ''' </summary>
    Public Sub Limpar()
        FrmAguaIsencao.TxtCodigo.Text = ""
        FrmAguaIsencao.TxtPeriodoIni.Value = Now.Date
        FrmAguaIsencao.TxtPeriodoFin.Value = Now.Date
        FrmAguaIsencao.TxtParam.Text = ""
        FrmAguaIsencao.TxtConsumoIni.Text = ""
        FrmAguaIsencao.TxtConsumoFin.Text = ""
        FrmAguaIsencao.TxtLei_Decreto.Text = ""

        FrmAguaIsencao.GrConsumo.Enabled = True
        FrmAguaIsencao.GrVigencia.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills the form from one exemption row. There is no Try here, so a Codigo with no matching
    ''' row makes Rows(0) throw to the caller.
    ''' </summary>
    Public Sub Carregar(ByVal Codigo As Integer)

        Dim DSen As New DataSet
        ' The adapter opens and closes conn itself during Fill, so no explicit Open is needed.
        Dim ADir As New SqlDataAdapter("SELECT * from tb_agua_isencao WHERE id = @codigo", conn)
        ADir.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = Codigo
        ADir.Fill(DSen)
        With DSen.Tables(0).Rows(0)
            FrmAguaIsencao.TxtCodigo.Text = .Item("id").ToString
            ' The column value is turned into a string and then converted back to Date on
            ' assignment, which relies on the current culture's date format.
            FrmAguaIsencao.TxtPeriodoIni.Value = .Item("periodo_ini").ToString
            FrmAguaIsencao.TxtPeriodoFin.Value = .Item("periodo_fin").ToString
            FrmAguaIsencao.TxtConsumoIni.Text = .Item("consumo_ini").ToString
            FrmAguaIsencao.TxtConsumoFin.Text = .Item("consumo_fin").ToString
            FrmAguaIsencao.TxtLei_Decreto.Text = .Item("lei_decreto").ToString
        End With
    End Sub

    ''' <summary>
    ''' Saves an exemption. An id with no existing row is inserted with all fields plus audit data.
    ''' An existing id only has lei_decreto changed, so the period and consumption values passed in
    ''' are ignored on edit.
    ''' </summary>
    Public Function Gravar(ByVal id As Integer, ByVal periodo_ini As Date, ByVal periodo_fin As Date, ByVal consumo_ini As Integer, ByVal consumo_fin As Integer, ByVal lei_decreto As String)
        Dim Cmd As New SqlCommand("", conn)
        Dim Resp As Integer
        Try
            ' The @id parameter added here is kept for the insert path, where the INSERT text
            ' never references it.
            Cmd.CommandText = "SELECT count(*) FROM tb_agua_isencao WHERE id = @id"
            Cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            Cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            ' Resp holds the existence count here, then is reused below for the rows affected by
            ' the write.
            Resp = Cmd.ExecuteScalar
            conn.Close()

            ' A count of 0 means the id is not stored yet; for example, a blank form passing 0
            ' always takes the insert branch.
            If Resp = 0 Then
                Cmd.CommandText = "INSERT INTO tb_agua_isencao(periodo_ini,periodo_fin,consumo_ini,consumo_fin,lei_decreto,usuario,data_cadastro) " &
                                  "VALUES (@periodo_ini,@periodo_fin,@consumo_ini,@consumo_fin,@lei_decreto,@usuario,@data_cadastro)"
                Cmd.Parameters.Add("@periodo_ini", SqlDbType.Date).Value = periodo_ini
                Cmd.Parameters.Add("@periodo_fin", SqlDbType.Date).Value = periodo_fin
                Cmd.Parameters.Add("@consumo_ini", SqlDbType.Int).Value = consumo_ini
                Cmd.Parameters.Add("@consumo_fin", SqlDbType.Int).Value = consumo_fin
                Cmd.Parameters.Add("@lei_decreto", SqlDbType.VarChar, 255).Value = lei_decreto

                ' WkCodUsuario and the current time are written only on insert, as the creation
                ' audit.
                Cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                Cmd.Parameters.Add("@data_cadastro", SqlDbType.DateTime).Value = Now()

                Rem Testar para saber se é alteração ou nova inclusao 
            Else
                Cmd.CommandText = "UPDATE tb_agua_isencao SET lei_decreto = @lei_decreto WHERE id = @id"
                ' The parameters are cleared so that @id and @lei_decreto are re-added fresh for
                ' the UPDATE.
                Cmd.Parameters.Clear()
                Cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
                Cmd.Parameters.Add("@lei_decreto", SqlDbType.VarChar, 255).Value = lei_decreto
            End If

            If conn.State = ConnectionState.Closed Then conn.Open()
            Resp = Cmd.ExecuteNonQuery()

            ' When a row was inserted, the new identity is read while conn is still open.
            ' @@IDENTITY is scoped to the session, so it must run before the Close below.
            If Resp > 0 AndAlso Cmd.CommandText.StartsWith("INSERT") Then
                FrmAguaIsencao.TxtCodigo.Text = fIdentity()
            End If

            conn.Close()
        Catch ex As Exception
            ' On failure the user sees the message, and the function returns 0 rows.
            conn.Close()
            MsgBox("Não foi possível gravar o registro: " & ex.Message)
            Return 0
        End Try

        ' On success this is the number of rows affected by the INSERT or UPDATE.
        Return Resp
    End Function

    ''' <summary>
    ''' Returns the last identity value generated on conn's session, or -99 if the query or parse
    ''' fails.
    ''' </summary>
    Public Function fIdentity() As Integer
        Dim Codigo As Integer
        Try
            Dim DSvle As New DataSet
            Dim Aen As New SqlDataAdapter("Select @@IDENTITY", conn)
            Aen.Fill(DSvle)
            Codigo = Integer.Parse(DSvle.Tables(0).Rows(0).Item(0).ToString())
        Catch ex As Exception
            Return -99
        End Try
        Return Codigo
    End Function

    ''' <summary>
    ''' Soft delete: the row stays in the table, and BuscarCategoria hides it because its query
    ''' filters on data_exclusao being null.
    ''' </summary>
    Public Function DeletarRegistro(ByVal codigo As Integer)
        Dim resp As Integer = 0
        Dim SQL As String
        Try
            Dim Cmd2 As New SqlCommand("", conn)
            Cmd2.CommandText = "update tb_agua_isencao set usuario_exclusao=@usuario,data_exclusao=@data_exclusao WHERE id = @codigo"
            Cmd2.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            Cmd2.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            Cmd2.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now()

            Cmd2.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()

            ' An UPDATE returns no result set, so the count of stamped rows is taken from
            ' ExecuteNonQuery.
            resp = Cmd2.ExecuteNonQuery()

            conn.Close()

        Catch ex As Exception
            ' On error the MsgBox result is returned in place of resp.
            conn.Close()
            Return MsgBox("Não foi possível deletar o registro: " & ex.Message)
        End Try

        Return resp
    End Function

    ''' <summary>
    ''' Loads every exemption that is not deleted into the grid. A non-empty parametro_valor narrows
    ''' the list to lei_decreto containing that text anywhere, sorted by lei_decreto. An empty value
    ''' lists all, sorted by id.
    ''' </summary>
    Public Sub BuscarCategoria(ByVal grid As DataGridView, ByVal parametro_nome As String, ByVal parametro_valor As String)
        Try
            Dim tabela As New DataTable
            Dim sql As String
            Dim resp As Integer = 0

            If parametro_valor <> "" Then
                sql = "SELECT * FROM tb_agua_isencao WHERE data_exclusao is null and lei_decreto LIKE @descricao ORDER BY lei_decreto"
            Else
                sql = "SELECT * FROM tb_agua_isencao where data_exclusao is null order by id"
            End If

            Dim Cmd2 As New SqlCommand(sql, conn)

            If conn.State = ConnectionState.Closed Then conn.Open()

            ' The value is wrapped in % on both sides, so searching "12" matches for example "Lei
            ' 123" and "Decreto 512".
            If parametro_valor <> "" Then Cmd2.Parameters.Add("descricao", SqlDbType.VarChar).Value = "%" & parametro_valor & "%"

            Dim Ad As New SqlDataAdapter(Cmd2)

            Ad.Fill(tabela)

            conn.Close()
            Cmd2.Dispose()

            ' The grid is bound to a new table each time, replacing the previous results.
            grid.DataSource = tabela
            grid.DataMember = tabela.ToString

        Catch ex As Exception
            conn.Close()
            MsgBox("Erro ao buscar os dados no banco de dados : " & ex.Message)
        End Try
    End Sub
End Class

''' <summary>
''' Builds the temporary data for the consumption report. For each connection in a cadastro range,
''' it gathers up to twelve months of readings ending at a given month. It stores them as one row
''' per connection, tagged with a generation id. It also locks and unlocks the report screen.
''' </summary>
Public Class dbAguaRelConsumo
    ''' <summary>
    ''' Runs one generation. Matching connections are read, and for each one
    ''' BuscarLeiturasAnteriores collects the readings and Gravar inserts them into
    ''' tb_tmp_agua_consumo under codigo. It returns codigo on success and the string "Erro" on any
    ''' exception. Rows inserted before the failure stay in the table.
    ''' </summary>
    Public Function GerarTMP(ByVal codigo As Integer, ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As String, ByVal cadastrofin As String)

        Try
            Dim CadAux As Double = 0
            Dim DsCon As New DataSet
            Dim LeiturasAnt As ArrayList

            ' Empty cadastro or cadastrofin leaves that side of the range open; rows with a null
            ' cadastro are always excluded.
            Dim sql As String = "Select * from tb_cadlig_agua where not cadastro is null"
            If cadastro <> "" Then
                sql = sql & " and cadastro >= @cadastro"
            End If
            If cadastrofin <> "" Then
                sql = sql & " and cadastro <= @cadastrofin"
            End If

            sql = sql & " order by cadastro"

            Dim Ads As New SqlDataAdapter(sql, conn)
            If cadastro <> "" Then Ads.SelectCommand.Parameters.Add("@cadastro", SqlDbType.VarChar).Value = cadastro
            If cadastrofin <> "" Then Ads.SelectCommand.Parameters.Add("@cadastrofin", SqlDbType.VarChar).Value = cadastrofin
            Ads.Fill(DsCon)

            For Each DwCon As DataRow In DsCon.Tables(0).Rows
                ' The cadastro text is converted to Double implicitly. A non-numeric value throws
                ' and ends the whole generation through the Catch.
                CadAux = DwCon.Item("cadastro").ToString
                ' Lets the form repaint and process input between connections, since the loop runs
                ' on the UI thread.
                My.Application.DoEvents()

                ' A Nothing result here (a failed query) makes Gravar throw on consumos.Count,
                ' which also ends in "Erro".
                LeiturasAnt = BuscarLeiturasAnteriores(CadAux, mes, exercicio)

                Call Gravar(codigo, CadAux, exercicio, mes, LeiturasAnt)
                LeiturasAnt.Clear()
            Next
            ' The caller gets back the same generation id it passed in, to select this run's rows.
            Return codigo
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function


    Public Sub Gravar(ByVal id_geracao As Integer, ByVal cadastro As Double, ByVal exercicio As Integer, ByVal mes As Integer, ByVal consumos As ArrayList)
        Dim CadAux As Double = 0
        Dim Cmd As New SqlCommand("", conn)

        ' The INSERT has no column list, so the value order must match the table's column order
        ' exactly: 4 key values, then 12 label/consumption pairs.
        Cmd.CommandText = "INSERT INTO tb_tmp_agua_consumo values (@id_geracao,@cadastro,@exercicio,@mes,@var1,@consumo1,@var2,@consumo2,@var3,@consumo3,@var4,@consumo4,@var5,@consumo5,@var6,@consumo6,@var7,@consumo7,@var8,@consumo8,@var9,@consumo9,@var10,@consumo10,@var11,@consumo11,@var12,@consumo12)"

        Cmd.Parameters.Add("@id_geracao", SqlDbType.BigInt).Value = id_geracao
        Cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes

        ' Example: a list of 6 items (3 months) fills var1–var3 and consumo1–consumo3, while
        ' var4–var12 get "" and consumo4–consumo12 get 0.
        If consumos.Count > 0 Then
            Cmd.Parameters.Add("@var1", SqlDbType.VarChar, 15).Value = consumos(0)
        Else
            Cmd.Parameters.Add("@var1", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 1 Then
            Cmd.Parameters.Add("@consumo1", SqlDbType.Int).Value = consumos(1)
        Else
            Cmd.Parameters.Add("@consumo1", SqlDbType.Int).Value = 0
        End If

        If consumos.Count > 2 Then
            Cmd.Parameters.Add("@var2", SqlDbType.VarChar, 15).Value = consumos(2)
        Else
            Cmd.Parameters.Add("@var2", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 3 Then
            Cmd.Parameters.Add("@consumo2", SqlDbType.Int).Value = consumos(3)
        Else
            Cmd.Parameters.Add("@consumo2", SqlDbType.Int).Value = 0
        End If

        If consumos.Count > 4 Then
            Cmd.Parameters.Add("@var3", SqlDbType.VarChar, 15).Value = consumos(4)
        Else
            Cmd.Parameters.Add("@var3", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 5 Then
            Cmd.Parameters.Add("@consumo3", SqlDbType.Int).Value = consumos(5)
        Else
            Cmd.Parameters.Add("@consumo3", SqlDbType.Int).Value = 0
        End If

        If consumos.Count > 6 Then
            Cmd.Parameters.Add("@var4", SqlDbType.VarChar, 15).Value = consumos(6)
        Else
            Cmd.Parameters.Add("@var4", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 7 Then
            Cmd.Parameters.Add("@consumo4", SqlDbType.Int).Value = consumos(7)
        Else
            Cmd.Parameters.Add("@consumo4", SqlDbType.Int).Value = 0
        End If

        If consumos.Count > 8 Then
            Cmd.Parameters.Add("@var5", SqlDbType.VarChar, 15).Value = consumos(8)
        Else
            Cmd.Parameters.Add("@var5", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 9 Then
            Cmd.Parameters.Add("@consumo5", SqlDbType.Int).Value = consumos(9)
        Else
            Cmd.Parameters.Add("@consumo5", SqlDbType.Int).Value = 0
        End If

        If consumos.Count > 10 Then
            Cmd.Parameters.Add("@var6", SqlDbType.VarChar, 15).Value = consumos(10)
        Else
            Cmd.Parameters.Add("@var6", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 11 Then
            Cmd.Parameters.Add("@consumo6", SqlDbType.Int).Value = consumos(11)
        Else
            Cmd.Parameters.Add("@consumo6", SqlDbType.Int).Value = 0
        End If

        If consumos.Count > 12 Then
            Cmd.Parameters.Add("@var7", SqlDbType.VarChar, 15).Value = consumos(12)
        Else
            Cmd.Parameters.Add("@var7", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 13 Then
            Cmd.Parameters.Add("@consumo7", SqlDbType.Int).Value = consumos(13)
        Else
            Cmd.Parameters.Add("@consumo7", SqlDbType.Int).Value = 0
        End If

        If consumos.Count > 14 Then
            Cmd.Parameters.Add("@var8", SqlDbType.VarChar, 15).Value = consumos(14)
        Else
            Cmd.Parameters.Add("@var8", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 15 Then
            Cmd.Parameters.Add("@consumo8", SqlDbType.Int).Value = consumos(15)
        Else
            Cmd.Parameters.Add("@consumo8", SqlDbType.Int).Value = 0
        End If

        If consumos.Count > 16 Then
            Cmd.Parameters.Add("@var9", SqlDbType.VarChar, 15).Value = consumos(16)
        Else
            Cmd.Parameters.Add("@var9", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 17 Then
            Cmd.Parameters.Add("@consumo9", SqlDbType.Int).Value = consumos(17)
        Else
            Cmd.Parameters.Add("@consumo9", SqlDbType.Int).Value = 0
        End If

        If consumos.Count > 18 Then
            Cmd.Parameters.Add("@var10", SqlDbType.VarChar, 15).Value = consumos(18)
        Else
            Cmd.Parameters.Add("@var10", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 19 Then
            Cmd.Parameters.Add("@consumo10", SqlDbType.Int).Value = consumos(19)
        Else
            Cmd.Parameters.Add("@consumo10", SqlDbType.Int).Value = 0
        End If

        If consumos.Count > 20 Then
            Cmd.Parameters.Add("@var11", SqlDbType.VarChar, 15).Value = consumos(20)
        Else
            Cmd.Parameters.Add("@var11", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 21 Then
            Cmd.Parameters.Add("@consumo11", SqlDbType.Int).Value = consumos(21)
        Else
            Cmd.Parameters.Add("@consumo11", SqlDbType.Int).Value = 0
        End If

        If consumos.Count > 22 Then
            Cmd.Parameters.Add("@var12", SqlDbType.VarChar, 15).Value = consumos(22)
        Else
            Cmd.Parameters.Add("@var12", SqlDbType.VarChar, 15).Value = ""
        End If

        If consumos.Count > 23 Then
            Cmd.Parameters.Add("@consumo12", SqlDbType.Int).Value = consumos(23)
        Else
            Cmd.Parameters.Add("@consumo12", SqlDbType.Int).Value = 0
        End If

        ' There is no Try, so a failed insert propagates to GerarTMP.
        If conn.State = ConnectionState.Closed Then conn.Open()

        Cmd.ExecuteNonQuery()

        conn.Close()

    End Sub

    ''' <summary>
    ''' Returns alternating label/consumption entries for the twelve months ending at mes/ano. A
    ''' month with no reading is filled with a generated label and 0.
    ''' Returns Nothing if the query fails.
    ''' </summary>
    Public Function BuscarLeiturasAnteriores(ByVal Cadastro As Double, ByVal mes As Integer, ByVal ano As Integer)
        Try
            Dim DsCon As New DataSet

            Dim sql As String

            ' i counts months emitted; reaching 13 means twelve months are done. ws_mes and ws_ano
            ' form a cursor that walks backward one month at a time.
            Dim i As Integer = 1
            Dim ws_mes As Integer = mes
            Dim ws_ano As Integer = ano
            Dim wconsumo_encontrado As String = ""
            Dim array As New ArrayList

            ' SET LANGUAGE makes DATENAME return month names in Portuguese. Each reading's
            ' exercicio and mes are turned into the first day of that month, so only readings up
            ' to the requested month are taken, newest first.
            sql = "SET LANGUAGE Portuguese " &
                    "SELECT TOP 12 tb_cadleitura_agua.exercicio,tb_cadleitura_agua.mes, datename(MONTH, CAST(CONVERT(datetime,CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + CONVERT(VARCHAR (10),tb_cadleitura_agua.mes) + '-' + CONVERT(VARCHAR (10),1),101) AS DATE)) + '/' + CAST(tb_cadleitura_agua.exercicio AS VARCHAR (4)) AS descricao,tb_cadleitura_agua.consumo FROM tb_cadleitura_agua " &
                    "WHERE cadastro=@seqsistema AND CAST(CONVERT(datetime, CONVERT(VARCHAR (10),tb_cadleitura_agua.exercicio) + '-' + CONVERT(VARCHAR (10),tb_cadleitura_agua.mes) + '-' + CONVERT(VARCHAR (10),1),101) AS DATE) <= " &
                    "CAST(CONVERT(datetime,CONVERT(VARCHAR (10),@ano) + '-' + CONVERT(VARCHAR (10),@mes) + '-' + CONVERT (VARCHAR (10),1),101) AS DATE) " &
                    "ORDER BY exercicio DESC,MES DESC"

            Dim Acr As New SqlDataAdapter(sql, conn)
            Acr.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = Cadastro
            Acr.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Acr.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Acr.SelectCommand.CommandTimeout = 120
            Acr.Fill(DsCon)

            ' Rows come newest first, and each row is compared with the cursor month.
            For Each DwCon As DataRow In DsCon.Tables(0).Rows
                Dim consumo As String = DwCon.Item("consumo")
                Dim descricao As String = DwCon.Item("descricao")

                ' On a match, the row is added and the loop moves to the next row. On a mismatch,
                ' a 0 entry is emitted for the cursor month and the loop repeats with the same row
                ' until the cursor reaches it.
                Do
                    If ws_mes = DwCon.Item("mes") And ws_ano = DwCon.Item("exercicio") Then
                        array.Add(descricao)
                        array.Add(consumo)
                    Else
                        ' The gap label uses the Portuguese month name in lower case, matching
                        ' the server's language setting.
                        array.Add(New System.Globalization.CultureInfo("pt-PT").DateTimeFormat.GetMonthName(ws_mes).ToLower & "/" & ws_ano)
                        array.Add(0)
                        wconsumo_encontrado = "S"
                    End If

                    ' Stepping back from January goes to December of the previous year; for
                    ' example 1/2020 becomes 12/2019.
                    If ws_mes = 1 Then
                        ws_mes = 12
                        ws_ano -= 1
                    Else
                        ws_mes -= 1
                    End If
                    ' Example with mes=3, ano=2020 and readings for 3/2020 and 1/2020. This gives
                    ' 3/2020 with its reading, a gap entry for 2/2020 with 0, then 1/2020 with its
                    ' reading. That is 6 items, and i ends at 4.
                    i += 1
                    If i = 13 Then Exit For
                    ' wconsumo_encontrado set to "S" marks that a gap was filled, so the same row
                    ' must be retried against the new cursor month.
                    If wconsumo_encontrado <> "S" Then Exit Do

                    wconsumo_encontrado = ""
                Loop
            Next

            ' When the rows run out, the remaining months are filled as months with no reading.
            Do While array.Count < 24
                array.Add(New System.Globalization.CultureInfo("pt-PT").DateTimeFormat.GetMonthName(ws_mes).ToLower & "/" & ws_ano)
                array.Add(0)
                If ws_mes = 1 Then ws_mes = 12 : ws_ano -= 1 Else ws_mes -= 1
            Loop
            Return array
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Deletes every temporary row whose id_geracao differs from codigo, so only the given
    ''' generation's data remains.
    ''' </summary>
    Public Sub DeletaDados(ByVal codigo As Integer)
        Dim Cmd2 As New SqlCommand("", conn)
        Cmd2.CommandText = "delete from tb_tmp_agua_consumo WHERE id_geracao <> @codigo"
        Cmd2.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Cmd2.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()

        Cmd2.ExecuteNonQuery()

        conn.Close()

    End Sub

    ''' <summary>
    ''' Disables the report's option groups and print button, for example while a generation is
    ''' running.
    ''' </summary>
    Public Sub travar()
        FrmAguaRelConsumo.Grupo1.Enabled = False
        FrmAguaRelConsumo.Grupo2.Enabled = False
        FrmAguaRelConsumo.Grupo3.Enabled = False
        FrmAguaRelConsumo.btnImprimir.Enabled = False
    End Sub

    ''' <summary>
    ''' Re-enables everything that travar disabled.
    ''' </summary>
    Public Sub destravar()
        FrmAguaRelConsumo.Grupo1.Enabled = True
        FrmAguaRelConsumo.Grupo2.Enabled = True
        FrmAguaRelConsumo.Grupo3.Enabled = True
        FrmAguaRelConsumo.btnImprimir.Enabled = True
    End Sub

End Class
