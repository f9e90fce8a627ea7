Imports System.Data.SqlClient

''' <summary>
''' Data-access helper for the water-connection form: each method runs its own query on the shared
''' connection conn and writes results straight into FrmCadlig_Agua's controls, or reads grid rows
''' from it, so it depends on that form's control names, column order and the globals WkCodUsuario,
''' WkExercicio and the Wk*_Empresa values.
''' </summary>
Public Class dbCadlig_Agua

    ''' <summary>
    ''' Given a street code, fills the neighbourhood and CEP boxes from the street's first
    ''' neighbourhood row. When no row matches, both boxes are emptied, so the form never keeps
    ''' values from a street chosen earlier.
    ''' </summary>
    Public Sub BuscaLogradouroBairro(codigo As Integer)
        Try
            Dim tabela As New DataSet
            ' The street must not be excluded (dt_exclusao null). When a street spans several
            ' neighbourhoods, ORDER BY lb.codigo with TOP 1 takes the one with the lowest link
            ' code; for links 7 and 3 that is link 3.
            Dim consulta As String =
            "
            SELECT TOP 1
                l.nome,
                lb.bairro,
                lb.cep
            FROM tb_logradouro l
            INNER JOIN tb_logradouro_bairro lb
                ON lb.codigo_logradouro = l.codigo
            WHERE l.dt_exclusao IS NULL
              AND l.codigo = @codigo
            ORDER BY lb.codigo
        "
            ' Fill opens the closed connection itself and closes it again, which is why no
            ' explicit Open/Close is needed here, unlike the command-based methods below.
            Using adapter As New SqlDataAdapter(consulta, conn)
                adapter.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                adapter.Fill(tabela)
            End Using
            If tabela.Tables.Count > 0 AndAlso tabela.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = tabela.Tables(0).Rows(0)
                ' Each column is checked for DBNull separately, because a neighbourhood can have
                ' no CEP and the box must then be empty rather than keep an old value.
                If Not IsDBNull(row("bairro")) Then
                    FrmCadlig_Agua.TxtBairro.Text = row("bairro").ToString()
                Else
                    FrmCadlig_Agua.TxtBairro.Text = ""
                End If
                If Not IsDBNull(row("cep")) Then
                    FrmCadlig_Agua.TxtCep.Text = row("cep").ToString()
                Else
                    FrmCadlig_Agua.TxtCep.Text = ""
                End If
            Else
                FrmCadlig_Agua.TxtBairro.Text = ""
                FrmCadlig_Agua.TxtCep.Text = ""
            End If
        Catch
            ' Errors are re-thrown unchanged, so the caller must handle a failed lookup.
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Replaces whatever the chart showed with a single stacked-bar series bound to valores. Each
    ''' row gives one bar: the "mes" column is the argument and "consumo" is the value.
    ''' </summary>
    Public Sub GERA_GRAFICO(chart As DevExpress.XtraCharts.ChartControl, valores As DataTable, series As DevExpress.XtraCharts.Series)

        Dim NewSeries As New DevExpress.XtraCharts.Series
        Dim NewView As New DevExpress.XtraCharts.StackedBarSeriesView
        NewSeries.View = NewView

        ' The old series are cleared before the new one is built, so repeated calls never pile up
        ' series on the chart.
        chart.Series.Clear()
        NewSeries.DataSource = Nothing
        ' "{A}" makes the legend show each point's argument, the month. "{V:c2}" formats each bar
        ' label as currency with two decimals.
        NewSeries.LegendTextPattern = "{A}"
        NewSeries.Label.TextPattern = "{V:c2}"

        NewSeries.DataSource = valores
        ' Auto lets the chart choose the argument scale from the data type of the "mes" column.
        NewSeries.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Auto
        NewSeries.ArgumentDataMember = "mes"
        NewSeries.ValueScaleType = DevExpress.XtraCharts.ScaleType.Numerical
        NewSeries.ValueDataMembers.AddRange(New String() {"consumo"})
        chart.AnimationStartMode = DevExpress.XtraCharts.ChartAnimationMode.OnLoad
        ' CacheToMemory off makes the chart redraw from the data each time instead of reusing a
        ' cached image.
        chart.CacheToMemory = False
        chart.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.True
        chart.Legend.Visibility = DevExpress.Utils.DefaultBoolean.True

        With chart.Legend
            .Font = New Font("Arial", 7, FontStyle.Regular)
        End With


        ' Assigning the array makes the new series the chart's whole series list.
        chart.SeriesSerializable = New DevExpress.XtraCharts.Series() {NewSeries}

    End Sub

    ''' <summary>
    ''' Adds one row to the linked-property grid. Cell order must match the grid's columns: the
    ''' property cadastro first, then its address text. GravarVinculos later reads the first value
    ''' through the column named "cadastro".
    ''' </summary>
    Public Sub AdicionaItem(cadastro As Double, endereco As String)
        Dim row As New DataGridViewRow
        Dim cel0 As New DataGridViewTextBoxCell
        cel0.Value = cadastro
        row.Cells.Add(cel0)
        Dim cel1 As New DataGridViewTextBoxCell
        cel1.Value = endereco
        row.Cells.Add(cel1)
        FrmCadlig_Agua.GridItens.Rows.Add(row)
        row = Nothing
    End Sub

    ''' <summary>
    ''' Adds one benefit row. GravarBeneficios reads these cells back by position (0 code, 1
    ''' description, 2 start date, 3 end date), so this order must stay as it is. An empty termino
    ''' string means the benefit has no end date and is saved as NULL.
    ''' </summary>
    Public Sub AdicionaItemBeneficio(beneficio As Int32, descricao As String, data_beneficio As Date, termino As String)
        Dim row As New DataGridViewRow
        Dim cel0 As New DataGridViewTextBoxCell
        cel0.Value = beneficio
        row.Cells.Add(cel0)
        Dim cel1 As New DataGridViewTextBoxCell
        cel1.Value = descricao
        row.Cells.Add(cel1)
        Dim cel2 As New DataGridViewTextBoxCell
        cel2.Value = data_beneficio
        row.Cells.Add(cel2)
        Dim cel3 As New DataGridViewTextBoxCell
        cel3.Value = termino
        row.Cells.Add(cel3)
        FrmCadlig_Agua.GridBeneficios.Rows.Add(row)
        row = Nothing
    End Sub

    ''' <summary>
    ''' Copies the row currently stored for cadastro into tb_cadlig_agua_alter and stamps it with
    ''' the user and the server time. Because it copies what is stored, it records the old values
    ''' only if it runs before Gravar overwrites the row.
    ''' </summary>
    Public Sub GravarTabelaAlteracao(cadastro As Double)
        Try
            Dim c As New SqlClient.SqlCommand("", conn)

            ' INSERT…SELECT copies the row on the server in one statement. If cadastro does not
            ' exist, the SELECT returns nothing and no log row is written.
            c.CommandText = "INSERT INTO tb_cadlig_agua_alter(cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,numero_hidrometro,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario,usuario,data_alteracao) " &
                            "SELECT cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,numero_hidrometro,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario,@usuario,GETDATE() FROM tb_cadlig_agua where cadastro = @cadastro"
            c.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            c.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            ' All command-based methods share conn: they open it only when closed and close it
            ' right after executing, so no method leaves it open for the next.
            If conn.State = ConnectionState.Closed Then conn.Open()
            c.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            ' A logging failure is only shown to the user and is not re-thrown, so the caller's
            ' save can still go ahead.
            MsgBox("Erro na Gravação do LOG!")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the six readings before the given period and draws them on the form's consumption
    ''' chart.
    ''' </summary>
    Public Sub ALIMENTA_GRAFICO(cadastro As Double, ano As Integer, mes As Integer)
        Dim valores As DataTable
        valores = BuscarParametrosLeiturasAnteriores(cadastro, ano, mes)
        GERA_GRAFICO(FrmCadlig_Agua.GraficoConsumo, valores, New DevExpress.XtraCharts.Series("Series1", DevExpress.XtraCharts.ViewType.Bar))
    End Sub

    ''' <summary>
    ''' Fills the consumption grid with up to 12 readings strictly before (exercicio, mes), newest
    ''' first. Each row also shows the average consumption of that row together with all newer rows
    ''' above it.
    ''' </summary>
    Public Sub AlimentaGRIDLeitura(cadastro As Double, exercicio As Integer, mes As Integer)

        ' The totals run across the loop, so each row's average covers only the rows listed so
        ' far.
        Dim TotalConsumo As Integer = 0
        Dim TotalMeses As Integer = 0
        Dim Media As Integer = 0

        Try

            Dim DsLeitura As New DataSet()
            ' The period filter keeps earlier years, plus earlier months of the same year. For
            ' exercicio E and mes 3, months 2 and 1 of E come first, then month 12 of E-1.
            Dim sql As [String] = "Select top 12 * from tb_cadleitura_agua where cadastro = @cadastro and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes))"
            sql += " order by exercicio desc,mes desc"

            Dim dtLeitura As New SqlClient.SqlDataAdapter(sql, conn)
            dtLeitura.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            dtLeitura.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dtLeitura.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dtLeitura.Fill(DsLeitura)

            ' The grid is cleared before filling, so a reload never appends to the previous
            ' record's readings.
            FrmCadlig_Agua.DtGridConsumo.Rows.Clear()

            For Each dr As DataRow In DsLeitura.Tables(0).Rows

                Dim row3 As New DataGridViewRow

                Dim cel01 As New DataGridViewTextBoxCell
                cel01.Value = dr("exercicio").ToString 'exercicio
                row3.Cells.Add(cel01)
                Dim cel02 As New DataGridViewTextBoxCell
                cel02.Value = dr("mes").ToString 'mes
                row3.Cells.Add(cel02)
                Dim cel03 As New DataGridViewTextBoxCell
                cel03.Value = dr("leitura").ToString 'leitura
                row3.Cells.Add(cel03)
                Dim cel04 As New DataGridViewTextBoxCell
                cel04.Value = dr("consumo").ToString 'consumo
                row3.Cells.Add(cel04)

                ' A row whose consumo is empty makes CDbl fail. The catch then shows the error
                ' message, and the rows already added stay in the grid.
                TotalConsumo += CDbl(dr("consumo").ToString)
                TotalMeses += 1

                ' The Double quotient is rounded when stored in the Integer Media. For consumos 10
                ' then 15, the first row shows 10 and the second shows 25/2 = 12.5, which is
                ' stored as 12 because VB rounds half to even.
                Media = TotalConsumo / TotalMeses

                Dim cel05 As New DataGridViewTextBoxCell
                cel05.Value = Media 'media
                row3.Cells.Add(cel05)

                Dim cel06 As New DataGridViewTextBoxCell
                ' Empty anomaly codes come out of ToString as "", so the cell shows blank either
                ' way.
                If Not IsDBNull(dr("codigo_anormalidade").ToString) Then
                    cel06.Value = dr("codigo_anormalidade").ToString 'anormalidade
                Else
                    cel06.Value = ""
                End If

                row3.Cells.Add(cel06)

                FrmCadlig_Agua.DtGridConsumo.Rows.Add(row3)
                ' DoEvents lets the form repaint while rows are added one by one.
                My.Application.DoEvents()

                row3 = Nothing

13:
            Next
        Catch ex As Exception
            MsgBox("Erro ao carregar dados de consumo!")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the exercicio, mes and consumo of up to six readings before (ano, mes), newest
    ''' first, using the same period rule as the consumption grid.
    ''' </summary>
    Public Function BuscarParametrosLeiturasAnteriores(cadastro As Integer, ano As Integer, mes As Integer)
        Dim Dt_Leitura As New DataTable
        Try
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT TOP 6 [exercicio], [mes],[consumo] FROM [dbo].[tb_cadleitura_agua] WHERE [cadastro] = @cadastro and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) ORDER BY exercicio desc,mes desc  ", conn)
            adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            adapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = ano
            adapter.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adapter.Fill(Dt_Leitura)
        Catch ex As Exception
        End Try
        BuscarParametrosLeiturasAnteriores = Dt_Leitura
    End Function

    ''' <summary>
    ''' Suggests the next connection number as the highest stored cadastro plus 1, for example 1520
    ''' gives 1521. It returns 1 when the table is empty and 0 when a query fails.
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim c As New SqlClient.SqlCommand("", conn)
            Dim cod As Integer
            Dim contreg As Integer
            ' The row count is checked first because MAX over an empty table returns NULL, and
            ' NULL + 1 cannot be converted to Integer.
            c.CommandText = "Select count(*) from tb_cadlig_agua"
            c.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            contreg = c.ExecuteScalar
            conn.Close()
            If contreg > 0 Then
                c.CommandText = "Select max(cadastro) from tb_cadlig_agua"
                c.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                cod = c.ExecuteScalar + 1
                conn.Close()
                codigoautomatico = cod
            Else
                codigoautomatico = 1
            End If
        Catch ex As Exception
            codigoautomatico = 0
        End Try
    End Function

    ''' <summary>
    ''' Loads the lowest-numbered connection into the form. ExecuteScalar returns the first column
    ''' of the first row, so ORDER BY cadastro picks the minimum.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim c As New SqlClient.SqlCommand("", conn)
            Dim contreg As Integer
            c.CommandText = "Select count(*) from tb_cadlig_agua"
            c.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            contreg = c.ExecuteScalar
            conn.Close()
            ' Counting first avoids calling Carregar with a null result when the table is empty.
            If contreg > 0 Then
                c.CommandText = "Select cadastro from tb_cadlig_agua order by cadastro"
                c.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Carregar runs while conn is still open; its adapter Fill leaves an already open
                ' connection open, and the Close below then closes it.
                Carregar(c.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the nearest connection below codigo. With stored keys 5, 8 and 12 and codigo 8, the
    ''' descending order puts 5 first, and that record is loaded. On the lowest key, the count is 0
    ''' and the form is left as it is.
    ''' </summary>
    Public Sub MoveAnterior(codigo As Integer)
        Try
            Dim c As New SqlClient.SqlCommand("", conn)
            Dim contreg As Integer
            c.CommandText = "Select count(*) from tb_cadlig_agua where cadastro < @codigo"
            c.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            c.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            contreg = c.ExecuteScalar
            conn.Close()
            If contreg > 0 Then
                c.CommandText = "Select cadastro from tb_cadlig_agua where cadastro < @codigo order by cadastro desc"
                c.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(c.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the nearest connection above codigo. With keys 5, 8 and 12 and codigo 8, the ascending
    ''' order puts 12 first. On the highest key, nothing happens.
    ''' </summary>
    Public Sub MoveProximo(codigo As Integer)
        Try
            Dim c As New SqlClient.SqlCommand("", conn)
            Dim contreg As Integer
            c.CommandText = "Select count(*) from tb_cadlig_agua where cadastro > @codigo"
            c.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            c.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            contreg = c.ExecuteScalar
            conn.Close()
            If contreg > 0 Then
                c.CommandText = "Select cadastro from tb_cadlig_agua where cadastro > @codigo order by cadastro"
                c.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(c.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the highest-numbered connection; the descending order makes ExecuteScalar return the
    ''' maximum.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim c As New SqlClient.SqlCommand("", conn)
            Dim contreg As Integer
            c.CommandText = "Select count(*) from tb_cadlig_agua"
            c.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            contreg = c.ExecuteScalar
            conn.Close()
            If contreg > 0 Then
                c.CommandText = "Select cadastro from tb_cadlig_agua Order By cadastro desc"
                c.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(c.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows have this cadastro: 0 means the key is free, 1 means it is taken. It
    ''' has no Try block, so connection errors reach the caller.
    ''' </summary>
    Public Function VerificaChave(cadastro As Integer)
        Dim c As New SqlClient.SqlCommand("", conn)
        Dim contreg As Integer = 0
        c.CommandText = "Select count(*) from tb_cadlig_agua WHERE cadastro = @cadastro"
        c.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        c.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        contreg = c.ExecuteScalar
        conn.Close()
        VerificaChave = contreg
    End Function

    ''' <summary>
    ''' Physically deletes only the main connection row. Links and benefits are marked excluded by
    ''' their own methods and are not touched here.
    ''' </summary>
    Public Sub DeletaRegistro(cadastro As Double)
        Dim c As New SqlClient.SqlCommand("", conn)
        c.CommandText = "delete from tb_cadlig_agua WHERE cadastro = @cadastro"
        c.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        c.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        c.ExecuteNonQuery()
        conn.Close()
    End Sub


    ''' <summary>
    ''' Soft-deletes one benefit by stamping the exclusion time and user. Only the active row
    ''' (exclusao null) is affected, so rows excluded earlier keep their original stamps.
    ''' </summary>
    Public Sub DeletaRegistroBeneficios(cadastro As Double, codigo_beneficio As Integer)
        Dim c As New SqlClient.SqlCommand("", conn)
        c.CommandText = "update tb_agua_beneficios set exclusao = @data_exclusao,usuario_exclu=@usuario_exclusao where cadastro=@cadastro and codigo_beneficio=@codigo_beneficio and exclusao is null"
        c.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        c.Parameters.Add("@codigo_beneficio", SqlDbType.Int).Value = codigo_beneficio
        c.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        c.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
        c.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        c.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Saves the benefit grid without duplicating benefits that are already active. A row is
    ''' inserted only when no active row with the same code exists for this connection, so rows that
    ''' are already stored are skipped on every save.
    ''' </summary>
    Public Sub GravarBeneficios(cadastro As Double)
        Dim contreg As Integer = 0
        For Each row As DataGridViewRow In FrmCadlig_Agua.GridBeneficios.Rows
            Dim c1 As New SqlClient.SqlCommand("", conn)

            ' The check runs once per grid row. If the grid holds the same code twice and it is
            ' not yet stored, the first row is inserted and the second then finds count 1 and is
            ' skipped.
            c1.CommandText = "Select count(*) from tb_agua_beneficios WHERE cadastro = @cadastro and codigo_beneficio = @codigo_beneficio and exclusao is null"
            c1.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            c1.Parameters.Add("@codigo_beneficio", SqlDbType.Int).Value = row.Cells(0).Value
            c1.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            contreg = c1.ExecuteScalar
            conn.Close()
            If contreg = 0 Then

                Dim c As New SqlClient.SqlCommand("", conn)
                c.CommandText = "INSERT INTO tb_agua_beneficios(cadastro,codigo_beneficio,descricao,data_beneficio,data_termino,usuario,inclusao) values (@cadastro,@codigo_beneficio,@descricao,@data_beneficio,@data_termino,@usuario,@inclusao)"
                c.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                c.Parameters.Add("@codigo_beneficio", SqlDbType.Int).Value = row.Cells(0).Value
                c.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = row.Cells(1).Value
                c.Parameters.Add("@data_beneficio", SqlDbType.Date).Value = row.Cells(2).Value
                ' An empty or unset end-date cell compares equal to "" in VB, so it is stored as
                ' NULL, meaning an open-ended benefit.
                If row.Cells(3).Value <> "" Then
                    c.Parameters.Add("@data_termino", SqlDbType.Date).Value = row.Cells(3).Value
                Else
                    c.Parameters.Add("@data_termino", SqlDbType.Date).Value = DBNull.Value
                End If
                c.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                c.Parameters.Add("@inclusao", SqlDbType.DateTime).Value = DateTime.Now

                If conn.State = ConnectionState.Closed Then conn.Open()
                c.ExecuteNonQuery()
                c = Nothing
                conn.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Soft-deletes every active link that involves this connection on the water side (system 1),
    ''' whether it appears as origin or as linked record.
    ''' </summary>
    Public Sub DeletaRegistroVinculos(cadastro As Double)
        Dim c As New SqlClient.SqlCommand("", conn)
        ' Both directions are matched, because CarregaVinculos shows links in which this
        ' connection is on either side.
        c.CommandText = "update tb_vinculo_cadastros set data_exclusao = @data_exclusao,usuario_exclusao=@usuario_exclusao where ((sistema_origem=1 and cadastro_origem=@cadastro) or (sistema_vinculado=1 and cadastro_vinculado=@cadastro)) and data_exclusao is null"
        c.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        c.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        c.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
        c.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        c.ExecuteNonQuery()
        conn.Close()
    End Sub


    ''' <summary>
    ''' Inserts every row of the links grid as a new link from this water connection (system 1) to a
    ''' property record (system 2). It does not check for existing links, so running it without
    ''' DeletaRegistroVinculos first would create duplicate active links.
    ''' </summary>
    Public Sub GravarVinculos(cadastro As Double)
        For Each row As DataGridViewRow In FrmCadlig_Agua.GridItens.Rows
            Dim c As New SqlClient.SqlCommand("", conn)
            c.CommandText = "INSERT INTO tb_vinculo_cadastros(sistema_origem,cadastro_origem,sistema_vinculado,cadastro_vinculado,usuario,data_inclusao) values (@sistema_origem,@cadastro_origem,@sistema_vinculado,@cadastro_vinculado,@usuario,@data_inclusao)"
            ' The direction is always written as 1→2. A link stored the other way round and shown
            ' in the grid is therefore re-saved as 1→2 after a delete-and-save cycle.
            c.Parameters.Add("@sistema_origem", SqlDbType.Int).Value = 1
            c.Parameters.Add("@cadastro_origem", SqlDbType.BigInt).Value = cadastro
            c.Parameters.Add("@sistema_vinculado", SqlDbType.Int).Value = 2
            ' The value is read by the column name "cadastro", so the grid must have a column with
            ' that name.
            c.Parameters.Add("@cadastro_vinculado", SqlDbType.BigInt).Value = row.Cells("cadastro").Value
            c.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            c.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            c.ExecuteNonQuery()
            c = Nothing
            conn.Close()
        Next
    End Sub


    ''' <summary>
    ''' Inserts or updates the connection row, depending on whether cadastro already exists.
    ''' Optional numeric and date fields arrive as strings, and an empty string becomes NULL.
    ''' </summary>
    Public Sub Gravar(cadastro As Integer, contribuinte As Integer, compromissario As String, cod_logradouro As Integer, numero As String, bairro As String, complemento As String, cidade As String, uf As String, cep As String, categoria As String, esgoto As String, situacao As String, numero_hidrometro As String, quadra As String, lote As String, cod_setor As Integer, debito_automatico As String, id_banco As String, numero_conta As String, endereco_entrega As String, numero_entrega As String, bairro_entrega As String, complemento_entrega As String, uf_entrega As String, cidade_entrega As String, cep_entrega As String, vencimento_opc As String, codigo_isencao As String, data_instalacao_hidrometro As String, razao As String, rota As String, sequencia As String, codigo_cobranca As String, data_Cadastro As Date, sequencia_entrega As String, observacoes As String, agencia_debito As String, economias As String, cod_compromissario As String)
        Dim c As New SqlClient.SqlCommand("", conn)
        c.CommandText = "Select count(*) from tb_cadlig_agua WHERE cadastro = @cadastro"
        ' @cadastro is added before the branch because both the count query and the INSERT or
        ' UPDATE that reuses this command need it.
        c.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Dim contreg As Integer
        c.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        contreg = c.ExecuteScalar
        conn.Close()
        ' Count 0 means a new record, so the same command text is switched to the INSERT;
        ' otherwise it is switched to the UPDATE keyed by cadastro.
        If contreg = 0 Then
            c.CommandText = "INSERT INTO tb_cadlig_agua(cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,numero_hidrometro,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_Cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario) VALUES (@cadastro,@contribuinte,@compromissario,@cod_logradouro,@numero,@bairro,@complemento,@cidade,@uf,@cep,@categoria,@esgoto,@situacao,@numero_hidrometro,@quadra,@lote,@cod_setor,@debito_automatico,@id_banco,@numero_conta,@endereco_entrega,@numero_entrega,@bairro_entrega,@complemento_entrega,@uf_entrega,@cidade_entrega,@cep_entrega,@vencimento_opc,@codigo_isencao,@data_instalacao_hidrometro,@razao,@rota,@sequencia,@codigo_cobranca,@data_Cadastro,@sequencia_entrega,@observacoes,@agencia_debito,@economias,@cod_compromissario)"
        Else
            c.CommandText = "UPDATE tb_cadlig_agua SET contribuinte = @contribuinte,compromissario = @compromissario,cod_logradouro = @cod_logradouro,numero = @numero,bairro = @bairro,complemento = @complemento,cidade = @cidade,uf = @uf,cep = @cep,categoria = @categoria,esgoto = @esgoto,situacao = @situacao,numero_hidrometro = @numero_hidrometro,quadra = @quadra,lote = @lote,cod_setor = @cod_setor,debito_automatico = @debito_automatico,banco = @id_banco,numero_conta = @numero_conta,endereco_entrega = @endereco_entrega,numero_entrega = @numero_entrega,bairro_entrega = @bairro_entrega,complemento_entrega = @complemento_entrega,uf_entrega = @uf_entrega,cidade_entrega = @cidade_entrega,cep_entrega = @cep_entrega,vencimento_opc = @vencimento_opc,codigo_isencao = @codigo_isencao,data_instalacao_hidrometro = @data_instalacao_hidrometro,razao = @razao,rota = @rota,sequencia = @sequencia,codigo_cobranca = @codigo_cobranca,data_Cadastro = @data_Cadastro,sequencia_entrega = @sequencia_entrega,observacoes = @observacoes,agencia_debito = @agencia_debito,economias=@economias,cod_compromissario=@cod_compromissario WHERE cadastro = @cadastro"
        End If
        ' The parameters are added once after the branch because the INSERT and the UPDATE use the
        ' same names.
        c.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        c.Parameters.Add("@compromissario", SqlDbType.VarChar, 150).Value = compromissario
        c.Parameters.Add("@cod_logradouro", SqlDbType.Int).Value = cod_logradouro
        c.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
        c.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
        c.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
        ' Text from the form goes into Int or Date parameters; a non-numeric or non-date value
        ' therefore fails when the command runs, and the exception reaches the caller.
        If cidade = "" Then
            c.Parameters.Add("@cidade", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
        End If
        If uf = "" Then
            c.Parameters.Add("@uf", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@uf", SqlDbType.Int).Value = uf
        End If
        c.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        c.Parameters.Add("@categoria", SqlDbType.VarChar, 50).Value = categoria
        c.Parameters.Add("@esgoto", SqlDbType.VarChar, 50).Value = esgoto
        c.Parameters.Add("@situacao", SqlDbType.VarChar, 50).Value = situacao
        c.Parameters.Add("@numero_hidrometro", SqlDbType.VarChar, 50).Value = numero_hidrometro
        c.Parameters.Add("@quadra", SqlDbType.VarChar, 30).Value = quadra
        c.Parameters.Add("@lote", SqlDbType.VarChar, 30).Value = lote
        c.Parameters.Add("@cod_setor", SqlDbType.Int).Value = cod_setor
        c.Parameters.Add("@debito_automatico", SqlDbType.VarChar, 3).Value = debito_automatico
        ' A missing bank selection is stored as an empty string rather than NULL; Carregar treats
        ' both as "no bank selected".
        If IsNothing(id_banco) Then
            c.Parameters.Add("@id_banco", SqlDbType.VarChar, 3).Value = ""
        Else
            c.Parameters.Add("@id_banco", SqlDbType.VarChar, 3).Value = id_banco
        End If
        c.Parameters.Add("@numero_conta", SqlDbType.VarChar, 30).Value = numero_conta
        c.Parameters.Add("@endereco_entrega", SqlDbType.VarChar, 200).Value = endereco_entrega
        c.Parameters.Add("@numero_entrega", SqlDbType.VarChar, 10).Value = numero_entrega
        c.Parameters.Add("@bairro_entrega", SqlDbType.VarChar, 200).Value = bairro_entrega
        c.Parameters.Add("@complemento_entrega", SqlDbType.VarChar, 200).Value = complemento_entrega
        If uf_entrega = "" Then
            c.Parameters.Add("@uf_entrega", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@uf_entrega", SqlDbType.Int).Value = uf_entrega
        End If
        If cidade_entrega = "" Then
            c.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = cidade_entrega
        End If
        c.Parameters.Add("@cep_entrega", SqlDbType.VarChar, 9).Value = cep_entrega
        If vencimento_opc = "" Then
            c.Parameters.Add("@vencimento_opc", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@vencimento_opc", SqlDbType.Int).Value = vencimento_opc
        End If
        If codigo_isencao = "" Then
            c.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = codigo_isencao
        End If
        If data_instalacao_hidrometro = "" Then
            c.Parameters.Add("@data_instalacao_hidrometro", SqlDbType.Date).Value = DBNull.Value
        Else
            c.Parameters.Add("@data_instalacao_hidrometro", SqlDbType.Date).Value = data_instalacao_hidrometro
        End If
        If razao = "" Then
            c.Parameters.Add("@razao", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@razao", SqlDbType.Int).Value = razao
        End If
        If rota = "" Then
            c.Parameters.Add("@rota", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@rota", SqlDbType.Int).Value = rota
        End If
        If sequencia = "" Then
            c.Parameters.Add("@sequencia", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
        End If
        If codigo_cobranca = "" Then
            c.Parameters.Add("@codigo_cobranca", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@codigo_cobranca", SqlDbType.Int).Value = codigo_cobranca
        End If
        c.Parameters.Add("@data_cadastro", SqlDbType.Date).Value = data_Cadastro
        If sequencia_entrega = "" Then
            c.Parameters.Add("@sequencia_entrega", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@sequencia_entrega", SqlDbType.Int).Value = sequencia_entrega
        End If
        ' Without a size, observacoes is sent at its full length.
        c.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
        c.Parameters.Add("@agencia_debito", SqlDbType.VarChar, 4).Value = agencia_debito
        If economias = "" Then
            c.Parameters.Add("@economias", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@economias", SqlDbType.Int).Value = economias
        End If
        If cod_compromissario = "" Then
            c.Parameters.Add("@cod_compromissario", SqlDbType.Int).Value = DBNull.Value
        Else
            c.Parameters.Add("@cod_compromissario", SqlDbType.Int).Value = cod_compromissario
        End If
        ' There is no Try block, so a failed insert or update throws to the caller after the
        ' parameters are built.
        If conn.State = ConnectionState.Closed Then conn.Open()
        c.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Clears the form and then fills every field from the stored row, followed by its links and
    ''' benefits. If no row matches, Rows(0) throws and the error is re-thrown, leaving the form
    ''' already cleared.
    ''' </summary>
    Public Sub Carregar(cadastro As Integer)
        Try
            ' limpar("") clears without the company defaults, so fields that are null in the row
            ' stay empty instead of showing the previous record's values.
            limpar("")
            Dim tabela As New DataSet
            Dim adapter As New SqlClient.SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            adapter.Fill(tabela)
            Dim row As DataRow = tabela.Tables(0).Rows(0)
            FrmCadlig_Agua.TxtCadastro.Text = row("cadastro").ToString
            FrmCadlig_Agua.TxtContribuinte.Text = row("contribuinte").ToString
            ' Combo boxes are set only for non-null values, because assigning a value not in the
            ' bound list leaves the selection as limpar set it.
            If Not IsDBNull(row("contribuinte")) Then
                FrmCadlig_Agua.CmbContribuinte.SelectedValue = CInt(row("contribuinte"))
            End If
            FrmCadlig_Agua.TxtCompromissario.Text = row("compromissario").ToString
            FrmCadlig_Agua.TxtCod_Logradouro.Text = row("cod_logradouro").ToString
            If Not IsDBNull(row("cod_logradouro")) Then
                FrmCadlig_Agua.CmbLogradouro.SelectedValue = CInt(row("cod_logradouro"))
            End If
            FrmCadlig_Agua.TxtNumero.Text = row("numero").ToString
            FrmCadlig_Agua.TxtBairro.Text = row("bairro").ToString
            FrmCadlig_Agua.TxtComplemento.Text = row("complemento").ToString
            If Not IsDBNull(row("uf")) Then
                FrmCadlig_Agua.CmbUf.SelectedValue = CInt(row("uf"))
            End If
            If Not IsDBNull(row("cidade")) Then
                FrmCadlig_Agua.CmbCidade.SelectedValue = CInt(row("cidade"))
            End If
            FrmCadlig_Agua.TxtCep.Text = row("cep").ToString
            If Not IsDBNull(row("categoria")) Then
                FrmCadlig_Agua.CmbCategoria.SelectedValue = CInt(row("categoria"))
            Else
                ' A null category explicitly clears the category selection.
                FrmCadlig_Agua.CmbCategoria.SelectedValue = -1
            End If
            ' Esgoto, situacao and debito automatico are matched by item text (SelectedItem), not
            ' by a bound value.
            FrmCadlig_Agua.CmbEsgoto.SelectedItem = row("esgoto").ToString
            FrmCadlig_Agua.CmbSituacao.SelectedItem = row("situacao").ToString
            FrmCadlig_Agua.TxtNumero_Hidrometro.Text = row("numero_hidrometro").ToString
            FrmCadlig_Agua.TxtQuadra.Text = row("quadra").ToString
            FrmCadlig_Agua.TxtLote.Text = row("lote").ToString
            If Not IsDBNull(row("cod_setor")) Then
                FrmCadlig_Agua.CmbCod_Setor.SelectedValue = CInt(row("cod_setor"))
            End If
            FrmCadlig_Agua.CmbDebito_Automatico.SelectedItem = row("debito_automatico").ToString
            ' Both checks are needed: NULL and an empty string each mean that no bank was chosen,
            ' matching how Gravar stores a missing bank.
            If Not IsDBNull(row("banco")) Then
                If row("banco") <> "" Then
                    FrmCadlig_Agua.CmbId_banco.SelectedValue = row("banco").ToString
                End If
            End If
            FrmCadlig_Agua.TxtNumero_Conta.Text = row("numero_conta").ToString
            FrmCadlig_Agua.TxtEndereco_Entrega.Text = row("endereco_entrega").ToString
            FrmCadlig_Agua.TxtNumero_Entrega.Text = row("numero_entrega").ToString
            FrmCadlig_Agua.TxtBairroEntrega.Text = row("bairro_entrega").ToString
            FrmCadlig_Agua.TxtComplementoEntrega.Text = row("complemento_entrega").ToString
            If Not IsDBNull(row("uf_entrega")) Then
                FrmCadlig_Agua.CmbUfEntrega.SelectedValue = CInt(row("uf_entrega"))
            End If
            If Not IsDBNull(row("cidade_entrega")) Then
                FrmCadlig_Agua.CmbCidadeEntrega.SelectedValue = CInt(row("cidade_entrega"))
            End If
            FrmCadlig_Agua.TxtCepEntrega.Text = row("cep_entrega").ToString
            FrmCadlig_Agua.TxtVencimento_Opc.Text = row("vencimento_opc").ToString
            If Not IsDBNull(row("codigo_isencao")) Then
                FrmCadlig_Agua.CmbCodigo_Isencao.SelectedValue = CInt(row("codigo_isencao"))
            End If
            ' Only the first 10 characters of the date text are kept, which drops the time part
            ' when the date comes first. A null value gives "", IsDate is false, and the box is
            ' emptied.
            If IsDate(Mid(row("data_instalacao_hidrometro").ToString, 1, 10)) = True Then
                FrmCadlig_Agua.TxtData_Instalacao_Hidrometro.Text = Mid(row("data_instalacao_hidrometro").ToString, 1, 10)
            Else
                FrmCadlig_Agua.TxtData_Instalacao_Hidrometro.Text = ""
            End If
            FrmCadlig_Agua.TxtRazao.Text = row("razao").ToString
            FrmCadlig_Agua.TxtRota.Text = row("rota").ToString
            FrmCadlig_Agua.TxtSequencia.Text = row("sequencia").ToString
            If Not IsDBNull(row("codigo_cobranca")) Then
                FrmCadlig_Agua.CmbCodigo_Cobranca.SelectedValue = CInt(row("codigo_cobranca"))
            End If
            If Not IsDBNull(row("data_cadastro")) Then
                FrmCadlig_Agua.TxtData_Cadastro.Value = row("data_cadastro")
            End If
            FrmCadlig_Agua.TxtSequencia_Entrega.Text = row("sequencia_entrega").ToString
            FrmCadlig_Agua.TxtObservacoes.Text = row("observacoes").ToString
            FrmCadlig_Agua.TxtAgencia_Debito.Text = row("agencia_debito").ToString
            If Not IsDBNull(row("economias")) Then
                FrmCadlig_Agua.TxtEconomias.Text = row("economias").ToString
            Else
                FrmCadlig_Agua.TxtEconomias.Text = ""
            End If
            If Not IsDBNull(row("cod_compromissario")) Then
                FrmCadlig_Agua.TxtCodCompromissario.Text = row("cod_compromissario").ToString
            End If
            ' Looks up the compromissario only when a code was loaded; the lookup itself returns
            ' "" when the code is not found.
            If FrmCadlig_Agua.TxtCodCompromissario.Text <> "" Then
                BuscaNomeCompromissario(FrmCadlig_Agua.TxtCodCompromissario.Text)
            End If

            ' Links and benefits are loaded last, each clearing and refilling its own grid for
            ' this cadastro.
            CarregaVinculos(row("cadastro"))

            CarregaBeneficios(row("cadastro"))


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the links grid with the record on the other side of each active link. If this
    ''' connection is the origin (system 1), the linked record is shown; otherwise the origin is
    ''' shown. Ordering by id keeps the links in creation order.
    ''' </summary>
    Public Sub CarregaVinculos(Cadastro As Double)
        Dim codorigem As Integer = 0
        Dim codvinculado As Double = 0
        Dim tabela As New DataSet
        Dim adapter As New SqlClient.SqlDataAdapter("Select * from tb_vinculo_cadastros where ((sistema_origem = 1 and cadastro_origem=@cadastro) or (sistema_vinculado = 1 and cadastro_vinculado=@cadastro)) and data_exclusao is null order by id", conn)
        adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
        adapter.Fill(tabela)
        FrmCadlig_Agua.GridItens.Rows.Clear()
        For Each dr As DataRow In tabela.Tables(0).Rows
            Dim row As New DataGridViewRow
            ' Checking only the origin system is enough, because the query has already limited
            ' rows to those where system 1 holds this cadastro on one side.
            codorigem = dr("sistema_origem").ToString
            If codorigem = 1 Then
                codvinculado = dr("cadastro_vinculado").ToString
            Else
                codvinculado = dr("cadastro_origem").ToString
            End If
            Dim cel0 As New DataGridViewTextBoxCell
            cel0.Value = codvinculado
            row.Cells.Add(cel0)
            Dim cel1 As New DataGridViewTextBoxCell
            ' The address text comes from the property register for the current exercicio; a
            ' property without a row for that year shows an empty address.
            cel1.Value = CarregarNomeRuaCadImobiliario(codvinculado)
            row.Cells.Add(cel1)
            FrmCadlig_Agua.GridItens.Rows.Add(row)
            row = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Fills the benefits grid with the active benefits of this connection, in creation order. The
    ''' cells are built in the same order that GravarBeneficios reads back.
    ''' </summary>
    Public Sub CarregaBeneficios(Cadastro As Double)
        Dim codorigem As Integer = 0
        Dim codvinculado As Double = 0
        Dim tabela As New DataSet
        Dim adapter As New SqlClient.SqlDataAdapter("Select * from tb_agua_beneficios where cadastro=@cadastro and exclusao is null order by id", conn)
        adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
        adapter.Fill(tabela)
        FrmCadlig_Agua.GridBeneficios.Rows.Clear()
        For Each dr As DataRow In tabela.Tables(0).Rows
            Dim row As New DataGridViewRow
            Dim cel0 As New DataGridViewTextBoxCell
            cel0.Value = dr("codigo_beneficio").ToString
            row.Cells.Add(cel0)
            Dim cel1 As New DataGridViewTextBoxCell
            cel1.Value = dr("descricao").ToString
            row.Cells.Add(cel1)
            Dim cel2 As New DataGridViewTextBoxCell
            cel2.Value = dr("data_beneficio").ToString
            row.Cells.Add(cel2)
            Dim cel3 As New DataGridViewTextBoxCell
            ' A null end date becomes "", which GravarBeneficios treats as no end date.
            cel3.Value = dr("data_termino").ToString
            row.Cells.Add(cel3)
            FrmCadlig_Agua.GridBeneficios.Rows.Add(row)
            row = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Fills the three property boxes from the property record of the current exercicio, joined to
    ''' its street and owner. Because of the inner joins, a property without a matching street or
    ''' owner gives no row; Rows(0) then throws and the error is re-thrown after the boxes were
    ''' cleared.
    ''' </summary>
    Public Sub CarregarCadImobiliario(cadastro As Integer)
        Try
            LimparImobiliario()
            Dim tabela As New DataSet
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT dbo.tb_cadastro_iptu.contribuinte, dbo.tb_contribuinte.nome,tb_cadastro_iptu.codigo_logradouro, dbo.tb_logradouro.nome AS rua, dbo.tb_cadastro_iptu.numero FROM dbo.tb_cadastro_iptu INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo where tb_cadastro_iptu.cadastro = @cadastro and tb_cadastro_iptu.exercicio=@exercicio", conn)
            adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            adapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            adapter.Fill(tabela)
            Dim row As DataRow = tabela.Tables(0).Rows(0)
            FrmCadlig_Agua.TxtContriImob.Text = row("contribuinte").ToString
            FrmCadlig_Agua.TxtNomeImob.Text = row("nome").ToString
            ' The address is built as code-street-number, joined with hyphens, for example "45-Rua
            ' A-120". Null parts are left out.
            FrmCadlig_Agua.TxtEndImob.Text = row("codigo_logradouro").ToString
            If Not IsDBNull(row("rua")) Then
                FrmCadlig_Agua.TxtEndImob.Text = FrmCadlig_Agua.TxtEndImob.Text & "-" & row("rua").ToString
            End If
            If Not IsDBNull(row("numero")) Then
                FrmCadlig_Agua.TxtEndImob.Text = FrmCadlig_Agua.TxtEndImob.Text & "-" & row("numero").ToString
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Returns a property's address as "code-street,number", for example 45, "Rua A" and 120 give
    ''' "45-Rua A,120". It returns "" when the property has no row for the current exercicio or the
    ''' query fails.
    ''' </summary>
    Public Function CarregarNomeRuaCadImobiliario(cadastro As Integer)
        Try
            Dim rua As String
            rua = ""
            Dim tabela As New DataSet
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT tb_cadastro_iptu.codigo_logradouro, dbo.tb_logradouro.nome AS rua, dbo.tb_cadastro_iptu.numero FROM dbo.tb_cadastro_iptu INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo where tb_cadastro_iptu.cadastro = @cadastro and tb_cadastro_iptu.exercicio=@exercicio", conn)
            adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            adapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            adapter.Fill(tabela)
            Dim row As DataRow = tabela.Tables(0).Rows(0)
            rua = row("codigo_logradouro").ToString
            If Not IsDBNull(row("rua")) Then
                rua = rua & "-" & row("rua").ToString
            End If
            If Not IsDBNull(row("numero")) Then
                rua = rua & "," & row("numero").ToString
            End If
            CarregarNomeRuaCadImobiliario = rua
        Catch ex As Exception
            CarregarNomeRuaCadImobiliario = ""
        End Try
    End Function


    ''' <summary>
    ''' Clears only the property lookup boxes, so each new property lookup starts empty.
    ''' </summary>
    Public Sub LimparImobiliario()
        FrmCadlig_Agua.TxtContriImob.Text = ""
        FrmCadlig_Agua.TxtNomeImob.Text = ""
        FrmCadlig_Agua.TxtEndImob.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the benefit entry fields, so another benefit can be typed in.
    ''' </summary>
    Public Sub LimparBeneficio()
        FrmCadlig_Agua.TxtCodigo_Beneficio.Text = ""
        FrmCadlig_Agua.TxtDescricao.Text = ""
        FrmCadlig_Agua.TxtData_Beneficio.Text = ""
        FrmCadlig_Agua.TxtData_Termino.Text = ""
    End Sub

    ''' <summary>
    ''' Resets every field for a blank record. When novo is "S" and WkCep_Unico is "Sim", state,
    ''' city and CEP are prefilled with the Wk*_Empresa values; otherwise they are cleared too.
    ''' </summary>
    Public Sub limpar(novo As String)
        FrmCadlig_Agua.TxtConsulta.Text = ""
        FrmCadlig_Agua.TxtCadastro.Enabled = True
        FrmCadlig_Agua.TxtCadastro.Text = ""
        FrmCadlig_Agua.TxtContribuinte.Text = ""
        FrmCadlig_Agua.CmbContribuinte.SelectedValue = -1
        FrmCadlig_Agua.TxtCompromissario.Text = ""
        FrmCadlig_Agua.TxtCod_Logradouro.Text = ""
        FrmCadlig_Agua.CmbLogradouro.SelectedValue = -1
        FrmCadlig_Agua.TxtNumero.Text = ""
        FrmCadlig_Agua.TxtBairro.Text = ""
        FrmCadlig_Agua.TxtComplemento.Text = ""
        If WkCep_Unico = "Sim" And novo = "S" Then
            FrmCadlig_Agua.CmbUf.SelectedValue = CInt(Val(WkUF_Empresa))
            FrmCadlig_Agua.CmbCidade.SelectedValue = CInt(Val(WkCidade_Empresa))
            FrmCadlig_Agua.TxtCep.Text = WkCep_Empresa
        Else
            FrmCadlig_Agua.CmbCidade.SelectedValue = -1
            FrmCadlig_Agua.CmbUf.SelectedValue = -1
            FrmCadlig_Agua.TxtCep.Text = ""
        End If
        ' SelectedItem = 0 selects nothing unless an item equal to 0 exists; the text-matched
        ' combos are reset with SelectedIndex = -1 so they end up with no selection.
        FrmCadlig_Agua.CmbCategoria.SelectedItem = 0
        FrmCadlig_Agua.CmbEsgoto.SelectedIndex = -1
        FrmCadlig_Agua.CmbSituacao.SelectedIndex = -1
        FrmCadlig_Agua.TxtNumero_Hidrometro.Text = ""
        FrmCadlig_Agua.TxtQuadra.Text = ""
        FrmCadlig_Agua.TxtLote.Text = ""
        FrmCadlig_Agua.CmbCod_Setor.SelectedValue = -1
        FrmCadlig_Agua.CmbDebito_Automatico.SelectedIndex = -1
        FrmCadlig_Agua.CmbId_banco.SelectedValue = -1
        FrmCadlig_Agua.TxtNumero_Conta.Text = ""
        FrmCadlig_Agua.TxtEndereco_Entrega.Text = ""
        FrmCadlig_Agua.TxtNumero_Entrega.Text = ""
        FrmCadlig_Agua.TxtBairroEntrega.Text = ""
        FrmCadlig_Agua.TxtComplementoEntrega.Text = ""
        FrmCadlig_Agua.CmbUfEntrega.SelectedValue = -1
        FrmCadlig_Agua.CmbCidadeEntrega.SelectedValue = -1
        FrmCadlig_Agua.TxtCepEntrega.Text = ""
        FrmCadlig_Agua.TxtVencimento_Opc.Text = ""
        FrmCadlig_Agua.CmbCodigo_Isencao.SelectedValue = -1
        FrmCadlig_Agua.TxtData_Instalacao_Hidrometro.Text = ""
        FrmCadlig_Agua.TxtRazao.Text = ""
        FrmCadlig_Agua.TxtRota.Text = ""
        FrmCadlig_Agua.TxtSequencia.Text = ""
        FrmCadlig_Agua.CmbCodigo_Cobranca.SelectedValue = -1
        FrmCadlig_Agua.TxtData_Cadastro.Value = Now
        FrmCadlig_Agua.TxtSequencia_Entrega.Text = ""
        FrmCadlig_Agua.TxtObservacoes.Text = ""
        FrmCadlig_Agua.TxtAgencia_Debito.Text = ""
        ' Category is cleared again by value because it is bound to a list, which the earlier
        ' SelectedItem assignment does not reset.
        FrmCadlig_Agua.CmbCategoria.SelectedValue = -1
        FrmCadlig_Agua.TxtEconomias.Text = ""
        FrmCadlig_Agua.TxtCodCompromissario.Text = ""
        FrmCadlig_Agua.GridItens.Rows.Clear()
        FrmCadlig_Agua.GridBeneficios.Rows.Clear()
        FrmCadlig_Agua.DtGridConsumo.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Binds the search grid to all water connections with their owner name and street name, then
    ''' sets captions and widths by column position. The positions follow the SELECT list, so
    ''' reordering its columns would mislabel the grid.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DevExpress.XtraGrid.GridControl, grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim Ds As New DataSet()
            Dim sql As String
            ' The left joins keep connections without an owner or street. The filter on
            ' tb2.dt_Exclusao then removes only connections whose owner is marked excluded,
            ' because an unmatched owner also yields NULL and passes.
            sql = "SELECT tb1.cadastro,tb1.contribuinte,tb2.nome,tb1.cod_logradouro,log.nome as endereco,tb1.numero,tb1.sequencia_entrega,tb1.complemento,tb1.bairro,tb1.quadra,tb1.lote,tb1.razao,tb1.rota,tb1.sequencia,tb1.numero_hidrometro FROM tb_cadlig_agua as tb1 left join tb_contribuinte as tb2 on tb1.contribuinte = tb2.codigo left join tb_logradouro as log on tb1.cod_logradouro = log.codigo where not cadastro is null and tb2.dt_Exclusao is null"

            sql = sql & " ORDER BY tb1.cadastro"

            Dim cmd As SqlCommand = New SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim dt As New SqlClient.SqlDataAdapter(cmd)
                ' Constraints are turned off so that Fill does not reject rows because of schema
                ' constraints read from the joined result.
                Ds.EnforceConstraints = False
                dt.Fill(Ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' The connection is closed and the command disposed whether or not the fill
                ' succeeded.
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = Ds
            grid.DataMember = Ds.Tables(0).ToString
            ' Filters are cleared and the find panel resets on close, so each load starts
            ' unfiltered.
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True

            ' With automatic column width off, the widths set below stay as set and the grid
            ' scrolls horizontally.
            grid1.OptionsView.ColumnAutoWidth = False

            grid1.Columns(0).Caption = "Cadastro"
            grid1.Columns(0).Width = 60
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "Contribuinte"
            grid1.Columns(1).Width = 70
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Nome"
            grid1.Columns(2).Width = 200
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Logr."
            grid1.Columns(3).Width = 50
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Descrição Logradouro"
            grid1.Columns(4).Width = 200
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = "N.º"
            grid1.Columns(5).Width = 50
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Sequencia Entrega"
            grid1.Columns(6).Width = 80
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Complemento"
            grid1.Columns(7).Width = 50
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

            grid1.Columns(8).Caption = "Bairro"
            grid1.Columns(8).Width = 80
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False

            grid1.Columns(9).Caption = "Quadra"
            grid1.Columns(9).Width = 80
            grid1.Columns(9).Visible = True
            grid1.Columns(9).OptionsColumn.AllowEdit = False

            grid1.Columns(10).Caption = "Lote"
            grid1.Columns(10).Width = 80
            grid1.Columns(10).Visible = True
            grid1.Columns(10).OptionsColumn.AllowEdit = False

            grid1.Columns(11).Caption = "Razão"
            grid1.Columns(11).Width = 50
            grid1.Columns(11).Visible = True
            grid1.Columns(11).OptionsColumn.AllowEdit = False

            grid1.Columns(12).Caption = "Rota"
            grid1.Columns(12).Width = 50
            grid1.Columns(12).Visible = True
            grid1.Columns(12).OptionsColumn.AllowEdit = False

            grid1.Columns(13).Caption = "Seq."
            grid1.Columns(13).Width = 50
            grid1.Columns(13).Visible = True
            grid1.Columns(13).OptionsColumn.AllowEdit = False

            grid1.Columns(14).Caption = "Hidrometro"
            grid1.Columns(14).Width = 100
            grid1.Columns(14).Visible = True
            grid1.Columns(14).OptionsColumn.AllowEdit = False

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Binds the owner combo to non-excluded owners in name order: the display shows the name and
    ''' the value is the code.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim Dadaptador As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim Dtabela As New DataSet()
            Dadaptador.Fill(Dtabela)
            FrmCadlig_Agua.CmbContribuinte.DataSource = Dtabela.Tables(0).DefaultView
            FrmCadlig_Agua.CmbContribuinte.DisplayMember = "nome"
            FrmCadlig_Agua.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os contribuintes")
        End Try
    End Sub

    ''' <summary>
    ''' Binds the sector combo with "code - description" text. CAST to varchar without a length
    ''' gives at most 30 characters in SQL Server, so longer descriptions are cut in the display.
    ''' </summary>
    Public Sub AlimentaSetorAgua()
        Try
            Dim Dadaptador As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_setor_agua order by codigo", conn)
            Dim Dtabela As New DataSet()
            Dadaptador.Fill(Dtabela)
            FrmCadlig_Agua.CmbCod_Setor.DataSource = Dtabela.Tables(0).DefaultView
            FrmCadlig_Agua.CmbCod_Setor.DisplayMember = "coluna12"
            FrmCadlig_Agua.CmbCod_Setor.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds the street combo to non-excluded streets sorted by name. Carregar and limpar select
    ''' entries by their code.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            Dim Dadaptador As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim Dtabela As New DataSet()
            Dadaptador.Fill(Dtabela)
            FrmCadlig_Agua.CmbLogradouro.DataSource = Dtabela.Tables(0).DefaultView
            FrmCadlig_Agua.CmbLogradouro.DisplayMember = "descr"
            FrmCadlig_Agua.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the city combo with the cities of one state; it must be called again whenever the
    ''' selected state changes.
    ''' </summary>
    Public Sub AlimentaCidade(ByVal iUFID As Integer)
        Try
            Dim Dadaptador As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            Dadaptador.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim Dtabela As New DataSet()
            Dadaptador.Fill(Dtabela)
            FrmCadlig_Agua.CmbCidade.DataSource = Dtabela.Tables(0).DefaultView
            FrmCadlig_Agua.CmbCidade.DisplayMember = "CidNome"
            FrmCadlig_Agua.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds the state combo and then loads the cities of whatever state is selected after binding,
    ''' normally the first by abbreviation, so both combos start consistent.
    ''' </summary>
    Public Sub AlimentaUF()
        Try
            Dim Dadaptador As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim Dtabela As New DataSet()
            Dadaptador.Fill(Dtabela)
            FrmCadlig_Agua.CmbUf.DataSource = Dtabela.Tables(0).DefaultView
            FrmCadlig_Agua.CmbUf.DisplayMember = "EstadoSigla"
            FrmCadlig_Agua.CmbUf.ValueMember = "EstadoID"

            AlimentaCidade(FrmCadlig_Agua.CmbUf.SelectedValue)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same city reload as AlimentaCidade, but for the delivery-address city combo.
    ''' </summary>
    Public Sub AlimentaCidadeEntrega(ByVal iUFID As Integer)
        Try
            Dim Dadaptador As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            Dadaptador.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim Dtabela As New DataSet()
            Dadaptador.Fill(Dtabela)
            FrmCadlig_Agua.CmbCidadeEntrega.DataSource = Dtabela.Tables(0).DefaultView
            FrmCadlig_Agua.CmbCidadeEntrega.DisplayMember = "CidNome"
            FrmCadlig_Agua.CmbCidadeEntrega.ValueMember = "CidadeId"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds the delivery-state combo and loads its cities, mirroring AlimentaUF for the delivery
    ''' address.
    ''' </summary>
    Public Sub AlimentaUFentrega()
        Try
            Dim Dadaptador As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim Dtabela As New DataSet()
            Dadaptador.Fill(Dtabela)
            FrmCadlig_Agua.CmbUfEntrega.DataSource = Dtabela.Tables(0).DefaultView
            FrmCadlig_Agua.CmbUfEntrega.DisplayMember = "EstadoSigla"
            FrmCadlig_Agua.CmbUfEntrega.ValueMember = "EstadoID"

            AlimentaCidadeEntrega(FrmCadlig_Agua.CmbUfEntrega.SelectedValue)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lists only the exemption types with codigo_sistema 1. The display text is cut at 30
    ''' characters by the same varchar CAST rule.
    ''' </summary>
    Public Sub AlimentaIsencao()
        Try
            Dim Dadaptador As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_tipoisencao where codigo_sistema = 1 order by codigo", conn)
            Dim Dtabela As New DataSet()
            Dadaptador.Fill(Dtabela)
            FrmCadlig_Agua.CmbCodigo_Isencao.DataSource = Dtabela.Tables(0).DefaultView
            FrmCadlig_Agua.CmbCodigo_Isencao.DisplayMember = "coluna12"
            FrmCadlig_Agua.CmbCodigo_Isencao.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lists the billing codes defined for the current exercicio. GROUP BY collapses repeated code
    ''' and description pairs into one entry each.
    ''' </summary>
    Public Sub AlimentaCodigo_Cobranca()
        Try
            Dim Dadaptador As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_cobranca_agua where exercicio = @exercicio group by codigo,descricao order by codigo", conn)
            Dadaptador.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            Dim Dtabela As New DataSet()
            Dadaptador.Fill(Dtabela)
            FrmCadlig_Agua.CmbCodigo_Cobranca.DataSource = Dtabela.Tables(0).DefaultView
            FrmCadlig_Agua.CmbCodigo_Cobranca.DisplayMember = "coluna12"
            FrmCadlig_Agua.CmbCodigo_Cobranca.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the owner name for a code, or "" when the code does not exist, the name is null or
    ''' the query fails.
    ''' </summary>
    Public Function BuscaNomeCompromissario(codigo As Integer)
        Try

            Dim nome As String = ""
            Dim tabela As New DataSet
            Dim adapter As New SqlClient.SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            adapter.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
            adapter.Fill(tabela)
            ' An unknown code leaves the table empty, so Rows(0) throws and the catch returns "".
            Dim row As DataRow = tabela.Tables(0).Rows(0)
            If Not IsDBNull(row("nome")) Then
                nome = row("nome").ToString
            End If

            BuscaNomeCompromissario = nome
        Catch ex As Exception
            BuscaNomeCompromissario = ""
        End Try
    End Function

    ''' <summary>
    ''' Binds the bank combo with "bank - ag: agency - description" text and the bank code as value.
    ''' In SQL Server, a null agency or description makes the whole display text NULL.
    ''' </summary>
    Public Sub AlimentaBanco()
        Try
            Dim Dadaptador As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("select banco,banco + ' - ag: ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim Dtabela As New DataSet()
            Dadaptador.Fill(Dtabela)
            FrmCadlig_Agua.CmbId_banco.DataSource = Dtabela.Tables(0).DefaultView
            FrmCadlig_Agua.CmbId_banco.DisplayMember = "nomeadd"
            FrmCadlig_Agua.CmbId_banco.ValueMember = "banco"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds any category combo passed in to the category list as "code - description". A failure
    ''' only shows a message and leaves the combo unbound.
    ''' </summary>
    Public Sub AlimentaCategoria(categoria As System.Windows.Forms.ComboBox)
        Try
            Dim adapter As New SqlDataAdapter(
            "SELECT codigo, CAST(codigo AS varchar) + ' - ' + descricao AS descricao FROM tb_agua_categoria ORDER BY codigo", conn)
            Dim dt As New DataTable
            adapter.Fill(dt)
            categoria.DataSource = dt.DefaultView
            categoria.DisplayMember = "descricao"
            categoria.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar as categorias")
        End Try
    End Sub


End Class
