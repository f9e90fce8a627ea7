' Loads, saves and navigates water connection records in tb_cadlig_agua, with their benefits,
' links to property records, consumption readings and lookup lists, and writes results straight
' into the controls of the default FrmCadlig_Agua instance. Every query runs on the shared
' connection conn. Command-based methods open it only when it is closed and close it afterwards,
' while adapter Fill calls open and close it themselves. Carregar is the hub: it clears the form
' through limpar, fills each control from one row, then rebuilds the link and benefit grids.
' WkCodUsuario stamps writes and WkExercicio filters yearly lookups.
Imports System.Data.OleDb
Imports System.Data.DataTable
Imports DevExpress.XtraCharts
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.DataGridViewCellStyle
Imports System.Windows.Forms.DataGridView

''' <summary>
''' Declares no fields of its own. All state lives in conn, the Wk* globals and the form's controls,
''' so an instance needs no setup before its methods are called.
''' </summary>
Public Class dbCadlig_Agua

    ''' <summary>
    ''' Copies the neighbourhood and postal code of a street that has no dt_exclusao into TxtBairro
    ''' and TxtCep. A NULL column leaves the matching text box as it was, so text typed earlier
    ''' survives. When the code matches no row, Rows(0) raises and the exception is rethrown to the
    ''' caller.
    ''' </summary>
    Sub BuscaLogradouroBairro(ByVal codigo As Integer)
        Try
            Dim conteudo As String = ""
            Dim logradouro As New DataSet
            Dim adp_logradouro As New SqlClient.SqlDataAdapter("Select nome,bairro,cep from tb_logradouro where dt_exclusao is null and codigo = @codigo", conn)
            adp_logradouro.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            adp_logradouro.Fill(logradouro)
            Dim dr As DataRow = logradouro.Tables(0).Rows(0)

            If Not IsDBNull(dr.Item("bairro")) Then
                FrmCadlig_Agua.TxtBairro.Text = dr.Item("bairro").ToString
            Else
            End If
            If Not IsDBNull(dr.Item("cep")) Then
                FrmCadlig_Agua.TxtCep.Text = dr.Item("cep").ToString
            Else
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Puts one stacked-bar series, bound to the given table, on the chart. Each row's mes becomes
    ''' a bar argument and consumo becomes its value. The table must therefore hold columns named
    ''' mes and consumo, which is the shape BuscarParametrosLeiturasAnteriores returns.
    ''' </summary>
    Public Sub GERA_GRAFICO(ByVal chart As DevExpress.XtraCharts.ChartControl, ByVal valores As DataTable, ByVal series As DevExpress.XtraCharts.Series)

        Dim serie_barra_linha As New DevExpress.XtraCharts.Series()
        Dim chartSerie As DevExpress.XtraCharts.StackedBarSeriesView = New DevExpress.XtraCharts.StackedBarSeriesView()

        serie_barra_linha.View = chartSerie
        ' Removes the previous series first, so repeated calls for different records do not pile
        ' series onto the same chart.
        chart.Series.Clear()
        serie_barra_linha.DataSource = Nothing

        ' {A} puts the argument (the month) in the legend. {V:c2} formats each bar label as
        ' currency with two decimals in the current culture.
        serie_barra_linha.LegendTextPattern = "{A}"
        serie_barra_linha.Label.TextPattern = "{V:c2}"
        serie_barra_linha.DataSource = valores
        serie_barra_linha.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Auto
        serie_barra_linha.ArgumentDataMember = "mes"
        serie_barra_linha.ValueScaleType = DevExpress.XtraCharts.ScaleType.Numerical
        serie_barra_linha.ValueDataMembers.AddRange(New String() {"consumo"})

        chart.AnimationStartMode = DevExpress.XtraCharts.ChartAnimationMode.UserDefined
        chart.CacheToMemory = False
        chart.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.True
        chart.Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
        With chart.Legend
            .Font = New Font("Arial", 7, FontStyle.Regular)
        End With

        ' The new series is attached last, after all its bindings and the chart options are set.
        chart.SeriesSerializable = New DevExpress.XtraCharts.Series() {serie_barra_linha}

    End Sub

    ''' <summary>
    ''' Appends one unbound row to GridItens, with the linked record number in the first cell and
    ''' its address text in the second. The cell order must match the grid's column order. No
    ''' duplicate check is made, so adding the same record twice gives two rows, and GravarVinculos
    ''' then inserts two links.
    ''' </summary>
    Public Sub AdicionaItem(ByVal cadastro As Double, ByVal endereco As String)
        Dim dgvr As New DataGridViewRow
        Dim dgvrCol1 As DataGridViewCell = New DataGridViewTextBoxCell
        dgvrCol1.Value = cadastro
        dgvr.Cells.Add(dgvrCol1)

        Dim dgvrCol2 As DataGridViewCell = New DataGridViewTextBoxCell
        dgvrCol2.Value = endereco
        dgvr.Cells.Add(dgvrCol2)

        With FrmCadlig_Agua.GridItens
            .Rows.Add(dgvr)
        End With

        dgvr = Nothing
    End Sub

    ''' <summary>
    ''' Appends one row to GridBeneficios in the order GravarBeneficios reads back: code in cell 0,
    ''' description in 1, start date in 2 and end-date text in 3. An empty termino is later saved as
    ''' NULL. The row exists only in the grid until GravarBeneficios inserts it.
    ''' </summary>
    Public Sub AdicionaItemBeneficio(ByVal beneficio As Integer, ByVal descricao As String, ByVal data_beneficio As Date, ByVal termino As String)
        Dim dgvr As New DataGridViewRow
        Dim dgvrCol1 As DataGridViewCell = New DataGridViewTextBoxCell
        dgvrCol1.Value = beneficio
        dgvr.Cells.Add(dgvrCol1)

        Dim dgvrCol2 As DataGridViewCell = New DataGridViewTextBoxCell
        dgvrCol2.Value = descricao
        dgvr.Cells.Add(dgvrCol2)

        Dim dgvrCol3 As DataGridViewCell = New DataGridViewTextBoxCell
        ' The start date is stored here as a Date object, while CarregaBeneficios stores it as
        ' text. GravarBeneficios passes either form to a Date parameter.
        dgvrCol3.Value = data_beneficio
        dgvr.Cells.Add(dgvrCol3)

        Dim dgvrCol4 As DataGridViewCell = New DataGridViewTextBoxCell
        dgvrCol4.Value = termino
        dgvr.Cells.Add(dgvrCol4)

        With FrmCadlig_Agua.GridBeneficios
            .Rows.Add(dgvr)
        End With

        dgvr = Nothing
    End Sub

    ''' <summary>
    ''' Copies the stored row of this record, as it is in the database at call time, into
    ''' tb_cadlig_agua_alter with the current user and the server time. Called before Gravar, it
    ''' records the values about to be replaced; called after Gravar, it would record the new ones.
    ''' A number with no row inserts nothing. Any failure only shows a message box and is not passed
    ''' on, so a save can continue without its history entry.
    ''' </summary>
    Sub GravarTabelaAlteracao(ByVal cadastro As Double)
        Try
            Dim CmdGrava As New SqlClient.SqlCommand("", conn)

            'Gravar Tabela Historica
            CmdGrava.CommandText = "INSERT INTO tb_cadlig_agua_alter(cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,numero_hidrometro,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario,usuario,data_alteracao) SELECT cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,numero_hidrometro,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario,@usuario,GETDATE() FROM tb_cadlig_agua where cadastro = @cadastro"
            CmdGrava.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            CmdGrava.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If conn.State = ConnectionState.Closed Then conn.Open()
            CmdGrava.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro na Gravação do LOG!")
        End Try
    End Sub

    ''' <summary>
    ''' Fetches up to six readings before the given year and month and passes them to GERA_GRAFICO
    ''' for the form's consumption chart. The Double record number is converted to the Integer that
    ''' BuscarParametrosLeiturasAnteriores takes.
    ''' </summary>
    Sub ALIMENTA_GRAFICO(ByVal cadastro As Double, ByVal ano As Integer, ByVal mes As Integer)
        Dim tb_leitura As DataTable

        tb_leitura = BuscarParametrosLeiturasAnteriores(cadastro, ano, mes)

        GERA_GRAFICO(FrmCadlig_Agua.GraficoConsumo, tb_leitura, New DevExpress.XtraCharts.Series("Series1", DevExpress.XtraCharts.ViewType.Bar))
    End Sub

    ''' <summary>
    ''' Refills DtGridConsumo with up to twelve readings strictly before the given year and month,
    ''' newest first, and adds a running mean of consumption to each row. The mean accumulates from
    ''' the newest row, so the first row's mean equals its own consumption. Any error shows one
    ''' message and leaves the rows already added in place.
    ''' </summary>
    Sub AlimentaGRIDLeitura(ByVal cadastro As Double, ByVal exercicio As Integer, ByVal mes As Integer)
        Dim totalconsumo, contador, media As Integer
        totalconsumo = 0
        contador = 0
        media = 0

        Dim cadleitura As New DataSet
        Dim sql As String
        ' A reading counts as earlier when its year is smaller, or when the year is equal and the
        ' month is smaller. For exercicio 5 and mes 1 this yields only rows from year 4 and below,
        ' because no month in year 5 is below 1.
        sql = "Select top 12 * from tb_cadleitura_agua where cadastro = @cadastro and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes))"
        sql += " order by exercicio desc,mes desc"
        Try
            Dim adp_leitura As New SqlClient.SqlDataAdapter(sql, conn)
            adp_leitura.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            adp_leitura.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            adp_leitura.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adp_leitura.Fill(cadleitura)

            ' Clearing before the loop makes the grid show only this record's readings, even when
            ' the query returns no rows.
            FrmCadlig_Agua.DtGridConsumo.Rows.Clear()

            For Each dr As DataRow In cadleitura.Tables(0).Rows

                Dim dgvr As New DataGridViewRow
                Dim dgvrCel_ex As DataGridViewCell = New DataGridViewTextBoxCell
                dgvrCel_ex.Value = dr.Item("exercicio").ToString
                dgvr.Cells.Add(dgvrCel_ex)

                Dim dgvrCel_mes As DataGridViewCell = New DataGridViewTextBoxCell
                dgvrCel_mes.Value = dr.Item("mes").ToString
                dgvr.Cells.Add(dgvrCel_mes)

                Dim dgvrCel_leitura As DataGridViewCell = New DataGridViewTextBoxCell
                dgvrCel_leitura.Value = dr.Item("leitura").ToString
                dgvr.Cells.Add(dgvrCel_leitura)

                Dim dgvrCel_consumo As DataGridViewCell = New DataGridViewTextBoxCell
                dgvrCel_consumo.Value = dr.Item("consumo").ToString
                dgvr.Cells.Add(dgvrCel_consumo)
                ' consumo arrives as text and is converted implicitly before it is added. Text
                ' that is empty or not a number raises here, and control passes to the catch
                ' below.
                totalconsumo = totalconsumo + dr.Item("consumo").ToString
                contador = contador + 1
                ' The quotient is a Double, which VB rounds to the nearest even Integer on
                ' assignment. Readings of 10 and 15 give 25 over 2, which is 12.5 and is stored as
                ' 12. Readings of 10, 15 and 20 give 45 over 3, exactly 15.
                media = totalconsumo / contador


                Dim dgvrCel_media As DataGridViewCell = New DataGridViewTextBoxCell
                dgvrCel_media.Value = media
                dgvr.Cells.Add(dgvrCel_media)

                Dim dgvrCel_anormal As DataGridViewCell = New DataGridViewTextBoxCell
                If Not IsDBNull(dr.Item("codigo_anormalidade").ToString) Then
                    dgvrCel_anormal.Value = dr.Item("codigo_anormalidade").ToString
                Else
                    dgvrCel_anormal.Value = ""
                End If
                dgvr.Cells.Add(dgvrCel_anormal)

                FrmCadlig_Agua.DtGridConsumo.Rows.Add(dgvr)

                ' Lets the form repaint and handle input between rows while the grid is being
                ' filled.
                Application.DoEvents()

                dgvr = Nothing

            Next

        Catch ex As Exception
            MsgBox("Erro ao carregar dados de consumo!")
        End Try


    End Sub

    ''' <summary>
    ''' Returns up to six earlier readings with only exercicio, mes and consumo, newest first, in
    ''' the shape GERA_GRAFICO binds to. For ano 5 and mes 3, the rows, where they exist, are 5/2,
    ''' 5/1, 4/12, 4/11, 4/10 and 4/9. Errors are discarded and the table is returned as filled so
    ''' far, possibly empty, in which case the chart shows no bars.
    ''' </summary>
    Function BuscarParametrosLeiturasAnteriores(ByVal cadastro As Integer, ByVal ano As Integer, ByVal mes As Integer)
        Dim dt_leitura As New DataTable
        Try
            Dim adp_cadastro As New SqlClient.SqlDataAdapter("SELECT TOP 6 [exercicio], [mes],[consumo] FROM [dbo].[tb_cadleitura_agua] WHERE [cadastro] = @cadastro and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) ORDER BY exercicio desc,mes desc  ", conn)
            adp_cadastro.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            adp_cadastro.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = ano
            adp_cadastro.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adp_cadastro.Fill(dt_leitura)
        Catch ex As Exception
        End Try
        Return dt_leitura
    End Function

    ''' <summary>
    ''' Proposes the next record number as the highest cadastro plus one, so stored numbers 1, 2 and
    ''' 7 give 8. An empty table gives 1. Any error gives 0, which callers must not treat as a
    ''' usable number.
    ''' </summary>
    Public Function codigoautomatico()
        Dim codigo As Integer
        Try
            Dim cmdCodigo As New SqlClient.SqlCommand("", conn)
            Dim cont As Integer
            cmdCodigo.CommandText = "Select count(*) from tb_cadlig_agua"
            cmdCodigo.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' The count is read first because MAX over no rows returns NULL, and that value must
            ' not reach the addition below.
            cont = cmdCodigo.ExecuteScalar
            conn.Close()
            If cont > 0 Then
                cmdCodigo.CommandText = "Select max(cadastro) from tb_cadlig_agua"
                cmdCodigo.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                codigo = cmdCodigo.ExecuteScalar + 1
                conn.Close()
                Return codigo
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Loads the record with the lowest cadastro through Carregar and does nothing when the table
    ''' is empty. Errors from the queries or from Carregar are discarded, so a failed move leaves
    ''' the form either unchanged or already cleared by limpar.
    ''' </summary>
    Sub MovePrimeiro()
        Try
            Dim cmdMove As New SqlClient.SqlCommand("", conn)
            Dim cont As Integer
            cmdMove.CommandText = "Select count(*) from tb_cadlig_agua"
            cmdMove.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cont = cmdMove.ExecuteScalar
            conn.Close()
            If cont > 0 Then
                cmdMove.CommandText = "Select cadastro from tb_cadlig_agua order by cadastro"
                cmdMove.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' ExecuteScalar returns the first column of the first row, so the ascending order
                ' makes it the smallest number without a TOP clause. Carregar runs while conn is
                ' open, so its adapter Fills leave the connection open, and the Close that follows
                ' ends it.
                Carregar(cmdMove.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record with the largest cadastro below codigo, and keeps the current record when
    ''' no number is lower. For stored numbers 3, 8 and 12 and codigo 8, it loads 3.
    ''' </summary>
    Sub MoveAnterior(ByVal codigo As Integer)
        Try
            Dim cmdMove As New SqlClient.SqlCommand("", conn)
            Dim cont As Integer
            ' The count guards the next step. ExecuteScalar on an empty result returns Nothing,
            ' which Carregar would take as record 0, clearing the form before it finds no row.
            cmdMove.CommandText = "Select count(*) from tb_cadlig_agua where cadastro < @codigo"
            cmdMove.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmdMove.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cont = cmdMove.ExecuteScalar
            conn.Close()
            If cont > 0 Then
                cmdMove.CommandText = "Select cadastro from tb_cadlig_agua where cadastro < @codigo order by cadastro desc"
                cmdMove.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmdMove.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors MoveAnterior by loading the smallest cadastro above codigo. For 3, 8 and 12 and
    ''' codigo 8 it loads 12; at the highest number nothing changes.
    ''' </summary>
    Sub MoveProximo(ByVal codigo As Integer)
        Try
            Dim cmdMove As New SqlClient.SqlCommand("", conn)
            Dim cont As Integer
            cmdMove.CommandText = "Select count(*) from tb_cadlig_agua where cadastro > @codigo"
            cmdMove.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmdMove.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cont = cmdMove.ExecuteScalar
            conn.Close()
            If cont > 0 Then
                cmdMove.CommandText = "Select cadastro from tb_cadlig_agua where cadastro > @codigo order by cadastro"
                cmdMove.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmdMove.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record with the highest cadastro, using descending order so that ExecuteScalar's
    ''' first row is the maximum. With no records it does nothing, and errors are discarded.
    ''' </summary>
    Sub MoveUltimo()
        Try
            Dim cmdMove As New SqlClient.SqlCommand("", conn)
            Dim cont As Integer
            cmdMove.CommandText = "Select count(*) from tb_cadlig_agua"
            cmdMove.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cont = cmdMove.ExecuteScalar
            conn.Close()
            If cont > 0 Then
                cmdMove.CommandText = "Select cadastro from tb_cadlig_agua Order By cadastro desc"
                cmdMove.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmdMove.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows carry this cadastro, which is 0 when the number is free. There is no
    ''' error handler, so a database failure reaches the caller.
    ''' </summary>
    Function VerificaChave(ByVal cadastro As Integer)
        Dim cmdCheck As New SqlClient.SqlCommand("", conn)
        Dim cont As Integer
        cmdCheck.CommandText = "Select count(*) from tb_cadlig_agua WHERE cadastro = @cadastro"
        cmdCheck.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmdCheck.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cont = cmdCheck.ExecuteScalar
        conn.Close()
        Return cont
    End Function

    ''' <summary>
    ''' Removes the record's own row with a physical delete. Its benefits and links are not touched
    ''' here; DeletaRegistroBeneficios and DeletaRegistroVinculos mark those rows instead. Errors
    ''' are not caught.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal cadastro As Double)
        Dim CmdDelete As New SqlClient.SqlCommand("", conn)
        CmdDelete.CommandText = "delete from tb_cadlig_agua WHERE cadastro = @cadastro"
        CmdDelete.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        CmdDelete.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        CmdDelete.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Marks one benefit of a record as removed by stamping exclusao with the client clock and the
    ''' current user, without deleting the row. Only open rows (exclusao NULL) match, so a second
    ''' call changes nothing, and GravarBeneficios can afterwards insert the same code again as a
    ''' new row.
    ''' </summary>
    Public Sub DeletaRegistroBeneficios(ByVal cadastro As Double, ByVal codigo_beneficio As Integer)
        Dim CmdDelete As New SqlClient.SqlCommand("", conn)
        CmdDelete.CommandText = "update tb_agua_beneficios set exclusao = @data_exclusao,usuario_exclu=@usuario_exclusao where cadastro=@cadastro and codigo_beneficio=@codigo_beneficio and exclusao is null"

        CmdDelete.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        CmdDelete.Parameters.Add("@codigo_beneficio", SqlDbType.Int).Value = codigo_beneficio
        CmdDelete.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        CmdDelete.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario

        CmdDelete.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        CmdDelete.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts each grid benefit that has no open row for this record and code. A code that is
    ''' already open is left as stored, so edits to its description or dates in the grid are not
    ''' written. Each grid row costs one count and, when that count is zero, one insert, each
    ''' opening and closing conn. Cells are read by position: 0 code, 1 description, 2 start date, 3
    ''' end date.
    ''' </summary>
    Public Sub GravarBeneficios(ByVal cadastro As Double)
        For Each row As DataGridViewRow In FrmCadlig_Agua.GridBeneficios.Rows
            Dim CmdCheck As New SqlClient.SqlCommand("", conn)
            Dim cont As Integer
            CmdCheck.CommandText = "Select count(*) from tb_agua_beneficios WHERE cadastro = @cadastro and codigo_beneficio = @codigo_beneficio and exclusao is null"
            CmdCheck.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            CmdCheck.Parameters.Add("@codigo_beneficio", SqlDbType.Int).Value = row.Cells(0).Value
            CmdCheck.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cont = CmdCheck.ExecuteScalar
            conn.Close()
            If cont = 0 Then
                Dim CmdGrava As New SqlClient.SqlCommand("", conn)

                CmdGrava.CommandText = "INSERT INTO tb_agua_beneficios(cadastro,codigo_beneficio,descricao,data_beneficio,data_termino,usuario,inclusao) values (@cadastro,@codigo_beneficio,@descricao,@data_beneficio,@data_termino,@usuario,@inclusao)"

                CmdGrava.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                CmdGrava.Parameters.Add("@codigo_beneficio", SqlDbType.Int).Value = row.Cells(0).Value
                CmdGrava.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = row.Cells(1).Value
                CmdGrava.Parameters.Add("@data_beneficio", SqlDbType.Date).Value = row.Cells(2).Value
                ' An end-date cell that is empty or Nothing compares equal to empty text and is
                ' stored as NULL. Any other text is converted to a date when the command executes,
                ' and text that is not a date raises there.
                If row.Cells(3).Value <> "" Then
                    CmdGrava.Parameters.Add("@data_termino", SqlDbType.Date).Value = row.Cells(3).Value
                Else
                    CmdGrava.Parameters.Add("@data_termino", SqlDbType.Date).Value = System.DBNull.Value
                End If
                CmdGrava.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                CmdGrava.Parameters.Add("@inclusao", SqlDbType.DateTime).Value = Date.Now
                If conn.State = ConnectionState.Closed Then conn.Open()
                CmdGrava.ExecuteNonQuery()
                CmdGrava = Nothing
                conn.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Closes every open link in which this record is on the side marked system 1, as origin or as
    ''' linked record, stamping the client time and the user. Run before GravarVinculos, it lets the
    ''' grid replace the whole link set: the old rows are closed and the grid rows are inserted
    ''' fresh.
    ''' </summary>
    Public Sub DeletaRegistroVinculos(ByVal cadastro As Double)
        Dim CmdDelete As New SqlClient.SqlCommand("", conn)
        CmdDelete.CommandText = "update tb_vinculo_cadastros set data_exclusao = @data_exclusao,usuario_exclusao=@usuario_exclusao where ((sistema_origem=1 and cadastro_origem=@cadastro) or (sistema_vinculado=1 and cadastro_vinculado=@cadastro)) and data_exclusao is null"

        CmdDelete.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        CmdDelete.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        CmdDelete.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario

        CmdDelete.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        CmdDelete.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts one link per GridItens row, with this record as origin in system 1 and the grid's
    ''' cadastro cell as the linked record in system 2. It checks nothing first, so each call adds
    ''' every row again. After a close-and-insert cycle, each link is stored in this direction,
    ''' whatever direction it had when CarregaVinculos loaded it.
    ''' </summary>
    Public Sub GravarVinculos(ByVal cadastro As Double)
        For Each row As DataGridViewRow In FrmCadlig_Agua.GridItens.Rows
            Dim CmdGrava As New SqlClient.SqlCommand("", conn)
            CmdGrava.CommandText = "INSERT INTO tb_vinculo_cadastros(sistema_origem,cadastro_origem,sistema_vinculado,cadastro_vinculado,usuario,data_inclusao) values (@sistema_origem,@cadastro_origem,@sistema_vinculado,@cadastro_vinculado,@usuario,@data_inclusao)"

            CmdGrava.Parameters.Add("@sistema_origem", SqlDbType.Int).Value = 1
            CmdGrava.Parameters.Add("@cadastro_origem", SqlDbType.BigInt).Value = cadastro
            CmdGrava.Parameters.Add("@sistema_vinculado", SqlDbType.Int).Value = 2
            ' The cell is read by column name, so GridItens needs a column named cadastro.
            ' AdicionaItem and CarregaVinculos fill that value by position as the first cell.
            CmdGrava.Parameters.Add("@cadastro_vinculado", SqlDbType.BigInt).Value = row.Cells("cadastro").Value
            CmdGrava.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            CmdGrava.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            CmdGrava.ExecuteNonQuery()
            CmdGrava = Nothing
            conn.Close()
        Next
    End Sub

    ''' <summary>
    ''' Inserts the record when no row has this cadastro, and otherwise updates every column, so
    ''' each call writes the full set of values given. Text arguments bound to integer or date
    ''' parameters are sent as NULL when empty and are otherwise converted when the command runs;
    ''' text that does not convert raises and nothing is written. There is no error handler, so
    ''' failures reach the caller.
    ''' </summary>
    Public Sub Gravar(ByVal cadastro As Integer, ByVal contribuinte As Integer, ByVal compromissario As String, ByVal cod_logradouro As Integer, ByVal numero As String, ByVal bairro As String, ByVal complemento As String, ByVal cidade As String, ByVal uf As String, ByVal cep As String, ByVal categoria As String, ByVal esgoto As String, ByVal situacao As String, ByVal numero_hidrometro As String, ByVal quadra As String, ByVal lote As String, ByVal cod_setor As Integer, ByVal debito_automatico As String, ByVal id_banco As String, ByVal numero_conta As String, ByVal endereco_entrega As String, ByVal numero_entrega As String, ByVal bairro_entrega As String, ByVal complemento_entrega As String, ByVal uf_entrega As String, ByVal cidade_entrega As String, ByVal cep_entrega As String, ByVal vencimento_opc As String, ByVal codigo_isencao As String, ByVal data_instalacao_hidrometro As String, ByVal razao As String, ByVal rota As String, ByVal sequencia As String, ByVal codigo_cobranca As String, ByVal data_Cadastro As Date, ByVal sequencia_entrega As String, ByVal observacoes As String, ByVal agencia_debito As String, ByVal economias As String, ByVal cod_compromissario As String)
        Dim CmdCheck As New SqlClient.SqlCommand("", conn)
        Dim cont As Integer
        CmdCheck.CommandText = "Select count(*) from tb_cadlig_agua WHERE cadastro = @cadastro"
        CmdCheck.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        CmdCheck.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cont = CmdCheck.ExecuteScalar
        conn.Close()
        Dim CmdGrava As New SqlClient.SqlCommand("", conn)
        ' Both branches bind @cadastro the same way. The update uses it only in WHERE, so an
        ' update never changes the record number itself.
        If cont = 0 Then
            CmdGrava.CommandText = "INSERT INTO tb_cadlig_agua(cadastro,contribuinte,compromissario,cod_logradouro,numero,bairro,complemento,cidade,uf,cep,categoria,esgoto,situacao,numero_hidrometro,quadra,lote,cod_setor,debito_automatico,banco,numero_conta,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,vencimento_opc,codigo_isencao,data_instalacao_hidrometro,razao,rota,sequencia,codigo_cobranca,data_Cadastro,sequencia_entrega,observacoes,agencia_debito,economias,cod_compromissario) VALUES (@cadastro,@contribuinte,@compromissario,@cod_logradouro,@numero,@bairro,@complemento,@cidade,@uf,@cep,@categoria,@esgoto,@situacao,@numero_hidrometro,@quadra,@lote,@cod_setor,@debito_automatico,@id_banco,@numero_conta,@endereco_entrega,@numero_entrega,@bairro_entrega,@complemento_entrega,@uf_entrega,@cidade_entrega,@cep_entrega,@vencimento_opc,@codigo_isencao,@data_instalacao_hidrometro,@razao,@rota,@sequencia,@codigo_cobranca,@data_Cadastro,@sequencia_entrega,@observacoes,@agencia_debito,@economias,@cod_compromissario)"
            CmdGrava.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Else
            CmdGrava.CommandText = "UPDATE tb_cadlig_agua SET contribuinte = @contribuinte,compromissario = @compromissario,cod_logradouro = @cod_logradouro,numero = @numero,bairro = @bairro,complemento = @complemento,cidade = @cidade,uf = @uf,cep = @cep,categoria = @categoria,esgoto = @esgoto,situacao = @situacao,numero_hidrometro = @numero_hidrometro,quadra = @quadra,lote = @lote,cod_setor = @cod_setor,debito_automatico = @debito_automatico,banco = @id_banco,numero_conta = @numero_conta,endereco_entrega = @endereco_entrega,numero_entrega = @numero_entrega,bairro_entrega = @bairro_entrega,complemento_entrega = @complemento_entrega,uf_entrega = @uf_entrega,cidade_entrega = @cidade_entrega,cep_entrega = @cep_entrega,vencimento_opc = @vencimento_opc,codigo_isencao = @codigo_isencao,data_instalacao_hidrometro = @data_instalacao_hidrometro,razao = @razao,rota = @rota,sequencia = @sequencia,codigo_cobranca = @codigo_cobranca,data_Cadastro = @data_Cadastro,sequencia_entrega = @sequencia_entrega,observacoes = @observacoes,agencia_debito = @agencia_debito,economias=@economias,cod_compromissario=@cod_compromissario WHERE cadastro = @cadastro"
            CmdGrava.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        End If
        CmdGrava.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        CmdGrava.Parameters.Add("@compromissario", SqlDbType.VarChar, 150).Value = compromissario
        CmdGrava.Parameters.Add("@cod_logradouro", SqlDbType.Int).Value = cod_logradouro
        CmdGrava.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
        CmdGrava.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
        CmdGrava.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
        ' Empty text becomes NULL because an empty string cannot convert to an Int parameter. For
        ' example, cidade "" stores NULL and cidade "12" stores 12. The same rule applies to every
        ' numeric or date field that follows.
        If cidade = "" Then
            CmdGrava.Parameters.Add("@cidade", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@cidade", SqlDbType.Int).Value = cidade
        End If
        If uf = "" Then
            CmdGrava.Parameters.Add("@uf", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@uf", SqlDbType.Int).Value = uf
        End If
        CmdGrava.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
        CmdGrava.Parameters.Add("@categoria", SqlDbType.VarChar, 50).Value = categoria
        CmdGrava.Parameters.Add("@esgoto", SqlDbType.VarChar, 50).Value = esgoto
        CmdGrava.Parameters.Add("@situacao", SqlDbType.VarChar, 50).Value = situacao
        CmdGrava.Parameters.Add("@numero_hidrometro", SqlDbType.VarChar, 50).Value = numero_hidrometro
        CmdGrava.Parameters.Add("@quadra", SqlDbType.VarChar, 30).Value = quadra
        CmdGrava.Parameters.Add("@lote", SqlDbType.VarChar, 30).Value = lote
        CmdGrava.Parameters.Add("@cod_setor", SqlDbType.Int).Value = cod_setor
        CmdGrava.Parameters.Add("@debito_automatico", SqlDbType.VarChar, 3).Value = debito_automatico
        ' A Nothing bank code is stored as empty text rather than NULL. Carregar skips selecting a
        ' bank when the stored value is empty.
        If IsNothing(id_banco) Then
            CmdGrava.Parameters.Add("@id_banco", SqlDbType.VarChar, 3).Value = ""
        Else
            CmdGrava.Parameters.Add("@id_banco", SqlDbType.VarChar, 3).Value = id_banco
        End If
        CmdGrava.Parameters.Add("@numero_conta", SqlDbType.VarChar, 30).Value = numero_conta
        CmdGrava.Parameters.Add("@endereco_entrega", SqlDbType.VarChar, 200).Value = endereco_entrega
        CmdGrava.Parameters.Add("@numero_entrega", SqlDbType.VarChar, 10).Value = numero_entrega
        CmdGrava.Parameters.Add("@bairro_entrega", SqlDbType.VarChar, 200).Value = bairro_entrega
        CmdGrava.Parameters.Add("@complemento_entrega", SqlDbType.VarChar, 200).Value = complemento_entrega
        If uf_entrega = "" Then
            CmdGrava.Parameters.Add("@uf_entrega", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@uf_entrega", SqlDbType.Int).Value = uf_entrega
        End If
        If cidade_entrega = "" Then
            CmdGrava.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@cidade_entrega", SqlDbType.Int).Value = cidade_entrega
        End If
        CmdGrava.Parameters.Add("@cep_entrega", SqlDbType.VarChar, 9).Value = cep_entrega
        If vencimento_opc = "" Then
            CmdGrava.Parameters.Add("@vencimento_opc", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@vencimento_opc", SqlDbType.Int).Value = vencimento_opc
        End If
        If codigo_isencao = "" Then
            CmdGrava.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = codigo_isencao
        End If
        If data_instalacao_hidrometro = "" Then
            CmdGrava.Parameters.Add("@data_instalacao_hidrometro", SqlDbType.Date).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@data_instalacao_hidrometro", SqlDbType.Date).Value = data_instalacao_hidrometro
        End If
        If razao = "" Then
            CmdGrava.Parameters.Add("@razao", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@razao", SqlDbType.Int).Value = razao
        End If
        If rota = "" Then
            CmdGrava.Parameters.Add("@rota", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@rota", SqlDbType.Int).Value = rota
        End If
        If sequencia = "" Then
            CmdGrava.Parameters.Add("@sequencia", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
        End If
        If codigo_cobranca = "" Then
            CmdGrava.Parameters.Add("@codigo_cobranca", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@codigo_cobranca", SqlDbType.Int).Value = codigo_cobranca
        End If
        ' data_Cadastro is a Date argument, so it is always sent and is never NULL.
        CmdGrava.Parameters.Add("@data_cadastro", SqlDbType.Date).Value = data_Cadastro
        If sequencia_entrega = "" Then
            CmdGrava.Parameters.Add("@sequencia_entrega", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@sequencia_entrega", SqlDbType.Int).Value = sequencia_entrega
        End If
        ' No size is given, so the parameter length follows the length of the value passed.
        CmdGrava.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
        CmdGrava.Parameters.Add("@agencia_debito", SqlDbType.VarChar, 4).Value = agencia_debito
        If economias = "" Then
            CmdGrava.Parameters.Add("@economias", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@economias", SqlDbType.Int).Value = economias
        End If
        If cod_compromissario = "" Then
            CmdGrava.Parameters.Add("@cod_compromissario", SqlDbType.Int).Value = System.DBNull.Value
        Else
            CmdGrava.Parameters.Add("@cod_compromissario", SqlDbType.Int).Value = cod_compromissario
        End If
        If conn.State = ConnectionState.Closed Then conn.Open()
        CmdGrava.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Fills the whole form from one tb_cadlig_agua row. It first calls limpar with no new-record
    ''' flag, so company defaults are not applied and the grids are emptied. It then sets each
    ''' control and rebuilds the link and benefit grids. A number with no row raises at Rows(0)
    ''' after the form is already cleared, and the exception is rethrown. Combos are selected by the
    ''' text of stored codes, so they must already be bound by the Alimenta* methods.
    ''' </summary>
    Sub Carregar(ByVal cadastro As Integer)
        Try
            limpar("")
            Dim cad_agua As New DataSet
            Dim adp_cad_agua As New SqlClient.SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            adp_cad_agua.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            adp_cad_agua.Fill(cad_agua)
            Dim dr As DataRow = cad_agua.Tables(0).Rows(0)
            FrmCadlig_Agua.TxtCadastro.Text = dr.Item("cadastro").ToString
            FrmCadlig_Agua.TxtContribuinte.Text = dr.Item("contribuinte").ToString
            ' A NULL code leaves the combo at the -1 that limpar set, instead of passing empty
            ' text as a value.
            If Not IsDBNull(dr.Item("contribuinte")) Then
                FrmCadlig_Agua.CmbContribuinte.SelectedValue = dr.Item("contribuinte").ToString
            End If
            FrmCadlig_Agua.TxtCompromissario.Text = dr.Item("compromissario").ToString
            FrmCadlig_Agua.TxtCod_Logradouro.Text = dr.Item("cod_logradouro").ToString
            If Not IsDBNull(dr.Item("cod_logradouro")) Then
                FrmCadlig_Agua.CmbLogradouro.SelectedValue = dr.Item("cod_logradouro").ToString
            End If
            FrmCadlig_Agua.TxtNumero.Text = dr.Item("numero").ToString
            FrmCadlig_Agua.TxtBairro.Text = dr.Item("bairro").ToString
            FrmCadlig_Agua.TxtComplemento.Text = dr.Item("complemento").ToString
            If Not IsDBNull(dr.Item("uf")) Then
                FrmCadlig_Agua.CmbUf.SelectedValue = dr.Item("uf").ToString
            End If
            If Not IsDBNull(dr.Item("cidade")) Then
                FrmCadlig_Agua.CmbCidade.SelectedValue = dr.Item("cidade").ToString
            End If
            FrmCadlig_Agua.TxtCep.Text = dr.Item("cep").ToString
            If Not IsDBNull(dr.Item("categoria")) Then

                FrmCadlig_Agua.CmbCategoria.SelectedValue = dr.Item("categoria").ToString
            Else
                ' With no stored category, the selection is reset explicitly, because no list item
                ' matches a missing code.
                FrmCadlig_Agua.CmbCategoria.SelectedValue = -1
            End If

            ' These combos are matched by item text through SelectedItem, not by a bound value.
            ' The stored text must therefore equal one of their items exactly, or nothing is
            ' selected.
            FrmCadlig_Agua.CmbEsgoto.SelectedItem = dr.Item("esgoto").ToString
            FrmCadlig_Agua.CmbSituacao.SelectedItem = dr.Item("situacao").ToString
            FrmCadlig_Agua.TxtNumero_Hidrometro.Text = dr.Item("numero_hidrometro").ToString
            FrmCadlig_Agua.TxtQuadra.Text = dr.Item("quadra").ToString
            FrmCadlig_Agua.TxtLote.Text = dr.Item("lote").ToString
            If Not IsDBNull(dr.Item("cod_setor")) Then
                FrmCadlig_Agua.CmbCod_Setor.SelectedValue = dr.Item("cod_setor").ToString
            End If
            FrmCadlig_Agua.CmbDebito_Automatico.SelectedItem = dr.Item("debito_automatico").ToString
            If Not IsDBNull(dr.Item("banco")) Then
                ' Gravar stores the bank code as empty text when none was chosen, so both NULL and
                ' empty skip the selection.
                If dr.Item("banco") <> "" Then
                    FrmCadlig_Agua.CmbId_banco.SelectedValue = dr.Item("banco").ToString
                End If
            End If
            FrmCadlig_Agua.TxtNumero_Conta.Text = dr.Item("numero_conta").ToString
            FrmCadlig_Agua.TxtEndereco_Entrega.Text = dr.Item("endereco_entrega").ToString
            FrmCadlig_Agua.TxtNumero_Entrega.Text = dr.Item("numero_entrega").ToString
            FrmCadlig_Agua.TxtBairroEntrega.Text = dr.Item("bairro_entrega").ToString
            FrmCadlig_Agua.TxtComplementoEntrega.Text = dr.Item("complemento_entrega").ToString
            If Not IsDBNull(dr.Item("uf_entrega")) Then
                FrmCadlig_Agua.CmbUfEntrega.SelectedValue = dr.Item("uf_entrega").ToString
            End If
            If Not IsDBNull(dr.Item("cidade_entrega")) Then
                FrmCadlig_Agua.CmbCidadeEntrega.SelectedValue = dr.Item("cidade_entrega").ToString
            End If
            FrmCadlig_Agua.TxtCepEntrega.Text = dr.Item("cep_entrega").ToString
            FrmCadlig_Agua.TxtVencimento_Opc.Text = dr.Item("vencimento_opc").ToString
            If Not IsDBNull(dr.Item("codigo_isencao")) Then
                FrmCadlig_Agua.CmbCodigo_Isencao.SelectedValue = dr.Item("codigo_isencao").ToString
            End If
            ' ToString of the stored date gives the date followed by the time. The first ten
            ' characters keep the date part when the culture writes it with ten characters, and
            ' IsDate leaves the box empty when that slice is not a date, including when the column
            ' is NULL.
            If IsDate(Mid(dr.Item("data_instalacao_hidrometro").ToString, 1, 10)) Then
                FrmCadlig_Agua.TxtData_Instalacao_Hidrometro.Text = Mid(dr.Item("data_instalacao_hidrometro").ToString, 1, 10)
            Else
                FrmCadlig_Agua.TxtData_Instalacao_Hidrometro.Text = ""
            End If
            FrmCadlig_Agua.TxtRazao.Text = dr.Item("razao").ToString
            FrmCadlig_Agua.TxtRota.Text = dr.Item("rota").ToString
            FrmCadlig_Agua.TxtSequencia.Text = dr.Item("sequencia").ToString
            If Not IsDBNull(dr.Item("codigo_cobranca")) Then
                FrmCadlig_Agua.CmbCodigo_Cobranca.SelectedValue = dr.Item("codigo_cobranca").ToString
            End If
            If Not IsDBNull(dr.Item("data_cadastro")) Then
                FrmCadlig_Agua.TxtData_Cadastro.Value = dr.Item("data_cadastro")
            End If
            FrmCadlig_Agua.TxtSequencia_Entrega.Text = dr.Item("sequencia_entrega").ToString
            FrmCadlig_Agua.TxtObservacoes.Text = dr.Item("observacoes").ToString
            FrmCadlig_Agua.TxtAgencia_Debito.Text = dr.Item("agencia_debito").ToString
            If Not IsDBNull(dr.Item("economias")) Then
                FrmCadlig_Agua.TxtEconomias.Text = dr.Item("economias").ToString
            Else
                FrmCadlig_Agua.TxtEconomias.Text = ""
            End If
            If Not IsDBNull(dr.Item("cod_compromissario")) Then
                FrmCadlig_Agua.TxtCodCompromissario.Text = dr.Item("cod_compromissario").ToString
            End If
            ' The compromissario name is looked up only when a code was loaded. A NULL code leaves
            ' the box empty, as limpar set it.
            If FrmCadlig_Agua.TxtCodCompromissario.Text <> "" Then

                BuscaNomeCompromissario(FrmCadlig_Agua.TxtCodCompromissario.Text)


            End If

            ' Both grid loads run after every other control is set and use the number read from
            ' the row. An exception from them is rethrown with the text fields already filled.
            CarregaVinculos(dr.Item("cadastro"))
            CarregaBeneficios(dr.Item("cadastro"))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds GridItens from open links in which this record is on the system 1 side, showing for
    ''' each link the record on the other side and its property address. For a row with
    ''' sistema_origem 1, origin 40 and linked 77, the grid shows 77. When sistema_origem is not 1,
    ''' the record is on the linked side and the origin is shown. Rows come in id order.
    ''' </summary>
    Sub CarregaVinculos(ByVal Cadastro As Double)
        Dim sistema_Origem As Integer = 0
        Dim cadastro_escolhido As Double = 0
        Dim cel_cadastro As DataGridViewCell
        Dim cel_Logradouro As DataGridViewCell
        Dim cadImob As New DataSet
        Dim adp_CadImob As New SqlClient.SqlDataAdapter("Select * from tb_vinculo_cadastros where ((sistema_origem = 1 and cadastro_origem=@cadastro) or (sistema_vinculado = 1 and cadastro_vinculado=@cadastro)) and data_exclusao is null order by id", conn)
        adp_CadImob.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
        adp_CadImob.Fill(cadImob)

        FrmCadlig_Agua.GridItens.Rows.Clear()
        For Each dr As DataRow In cadImob.Tables(0).Rows
            Dim dgvr As New DataGridViewRow
            sistema_Origem = dr.Item("sistema_origem").ToString
            If sistema_Origem = 1 Then
                cadastro_escolhido = dr.Item("cadastro_vinculado").ToString
            Else
                cadastro_escolhido = dr.Item("cadastro_origem").ToString
            End If

            cel_cadastro = New DataGridViewTextBoxCell
            cel_cadastro.Value = cadastro_escolhido
            dgvr.Cells.Add(cel_cadastro)

            cel_Logradouro = New DataGridViewTextBoxCell
            ' Runs one address query per link. An address that cannot be found shows as empty
            ' text, and the row is still added.
            cel_Logradouro.Value = CarregarNomeRuaCadImobiliario(cadastro_escolhido)
            dgvr.Cells.Add(cel_Logradouro)

            FrmCadlig_Agua.GridItens.Rows.Add(dgvr)

            dgvr = Nothing

        Next
    End Sub

    ''' <summary>
    ''' Rebuilds GridBeneficios with the open benefits of a record in id order, storing all values
    ''' as text. A NULL end date becomes empty text, which GravarBeneficios reads back as NULL. Rows
    ''' loaded here already exist as open rows, so a later GravarBeneficios skips them.
    ''' </summary>
    Sub CarregaBeneficios(ByVal Cadastro As Double)
        Dim sistema_Origem As Integer = 0
        Dim cadastro_escolhido As Double = 0
        Dim cel_beneficio As DataGridViewCell
        Dim cel_descricao As DataGridViewCell
        Dim cel_dt_beneficio As DataGridViewCell
        Dim cel_dt_termino As DataGridViewCell
        Dim cadImob As New DataSet
        Dim adp_CadImob As New SqlClient.SqlDataAdapter("Select * from tb_agua_beneficios where cadastro=@cadastro and exclusao is null order by id", conn)
        adp_CadImob.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Cadastro
        adp_CadImob.Fill(cadImob)

        FrmCadlig_Agua.GridBeneficios.Rows.Clear()
        For Each dr As DataRow In cadImob.Tables(0).Rows
            Dim dgvr As New DataGridViewRow


            cel_beneficio = New DataGridViewTextBoxCell
            cel_beneficio.Value = dr.Item("codigo_beneficio").ToString
            dgvr.Cells.Add(cel_beneficio)

            cel_descricao = New DataGridViewTextBoxCell
            cel_descricao.Value = dr.Item("descricao").ToString
            dgvr.Cells.Add(cel_descricao)

            cel_dt_beneficio = New DataGridViewTextBoxCell
            cel_dt_beneficio.Value = dr.Item("data_beneficio").ToString
            dgvr.Cells.Add(cel_dt_beneficio)

            cel_dt_termino = New DataGridViewTextBoxCell
            cel_dt_termino.Value = dr.Item("data_termino").ToString
            dgvr.Cells.Add(cel_dt_termino)

            FrmCadlig_Agua.GridBeneficios.Rows.Add(dgvr)

            dgvr = Nothing

        Next
    End Sub

    ''' <summary>
    ''' Shows the owner and address of a property record for the working year WkExercicio. The
    ''' address box is built from the street code, then the street name and the number, joined by
    ''' hyphens (for example 12-Rua A-45), with each part added only when it is not NULL. Because of
    ''' the inner joins, a property with no matching street or taxpayer returns no row; Rows(0) then
    ''' raises after the boxes were cleared, and the exception is rethrown.
    ''' </summary>
    Sub CarregarCadImobiliario(ByVal cadastro As Integer)
        Try
            LimparImobiliario()
            Dim cad_IMOB As New DataSet
            Dim adp_cad_IMOB As New SqlClient.SqlDataAdapter("SELECT dbo.tb_cadastro_iptu.contribuinte, dbo.tb_contribuinte.nome,tb_cadastro_iptu.codigo_logradouro, dbo.tb_logradouro.nome AS rua, dbo.tb_cadastro_iptu.numero FROM dbo.tb_cadastro_iptu INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo where tb_cadastro_iptu.cadastro = @cadastro and tb_cadastro_iptu.exercicio=@exercicio", conn)
            adp_cad_IMOB.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            adp_cad_IMOB.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            adp_cad_IMOB.Fill(cad_IMOB)
            Dim dr As DataRow = cad_IMOB.Tables(0).Rows(0)
            FrmCadlig_Agua.TxtContriImob.Text = dr.Item("contribuinte").ToString
            FrmCadlig_Agua.TxtNomeImob.Text = dr.Item("nome").ToString
            FrmCadlig_Agua.TxtEndImob.Text = dr.Item("codigo_logradouro").ToString
            If Not IsDBNull(dr.Item("rua")) Then
                FrmCadlig_Agua.TxtEndImob.Text = FrmCadlig_Agua.TxtEndImob.Text & "-" & dr.Item("rua").ToString
            End If
            If Not IsDBNull(dr.Item("numero")) Then
                FrmCadlig_Agua.TxtEndImob.Text = FrmCadlig_Agua.TxtEndImob.Text & "-" & dr.Item("numero").ToString
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns a property's address for WkExercicio as code-street,number (for example 12-Rua
    ''' A,45), with a comma before the number, unlike the hyphen in CarregarCadImobiliario. Any
    ''' failure, including no row for that year, returns empty text, so CarregaVinculos still adds
    ''' the link row.
    ''' </summary>
    Function CarregarNomeRuaCadImobiliario(ByVal cadastro As Integer)
        Dim nomeRua As String
        Try
            Dim retorno As String = ""
            Dim cad_IMOB As New DataSet
            Dim adp_cad_IMOB As New SqlClient.SqlDataAdapter("SELECT tb_cadastro_iptu.codigo_logradouro, dbo.tb_logradouro.nome AS rua, dbo.tb_cadastro_iptu.numero FROM dbo.tb_cadastro_iptu INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo where tb_cadastro_iptu.cadastro = @cadastro and tb_cadastro_iptu.exercicio=@exercicio", conn)
            adp_cad_IMOB.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            adp_cad_IMOB.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            adp_cad_IMOB.Fill(cad_IMOB)
            Dim dr As DataRow = cad_IMOB.Tables(0).Rows(0)
            nomeRua = dr.Item("codigo_logradouro").ToString
            If Not IsDBNull(dr.Item("rua")) Then
                nomeRua = nomeRua & "-" & dr.Item("rua").ToString
            End If
            If Not IsDBNull(dr.Item("numero")) Then
                nomeRua = nomeRua & "," & dr.Item("numero").ToString
            End If

        Catch ex As Exception
            nomeRua = ""
        End Try

        Return nomeRua
    End Function

    ''' <summary>
    ''' Empties the three property boxes, so that a failed lookup in CarregarCadImobiliario does not
    ''' leave the previous property's data on screen.
    ''' </summary>
    Sub LimparImobiliario()
        FrmCadlig_Agua.TxtContriImob.Text = ""
        FrmCadlig_Agua.TxtNomeImob.Text = ""
        FrmCadlig_Agua.TxtEndImob.Text = ""
    End Sub

    ''' <summary>
    ''' Empties the benefit entry boxes. Rows already added to GridBeneficios are kept.
    ''' </summary>
    Sub LimparBeneficio()
        FrmCadlig_Agua.TxtCodigo_Beneficio.Text = ""
        FrmCadlig_Agua.TxtDescricao.Text = ""
        FrmCadlig_Agua.TxtData_Beneficio.Text = ""
        FrmCadlig_Agua.TxtData_Termino.Text = ""
    End Sub

    ''' <summary>
    ''' novo = "S" with WkCep_Unico = "Sim" fills UF, city and CEP with the company's values for a
    ''' new record; any other value clears them. GridBeneficios is cleared here too; Carregar
    ''' refills it through CarregaBeneficios.
    ''' </summary>
    Sub limpar(ByVal novo As String)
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
            FrmCadlig_Agua.CmbUf.SelectedValue = WkUF_Empresa
            FrmCadlig_Agua.CmbCidade.SelectedValue = WkCidade_Empresa
            FrmCadlig_Agua.TxtCep.Text = WkCep_Empresa
        Else
            FrmCadlig_Agua.CmbCidade.SelectedValue = -1
            FrmCadlig_Agua.CmbUf.SelectedValue = -1
            FrmCadlig_Agua.TxtCep.Text = ""
        End If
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
        ' The registration date resets to the current moment, so a new record defaults to now
        ' unless Carregar later sets the stored value.
        FrmCadlig_Agua.TxtData_Cadastro.Value = Now
        FrmCadlig_Agua.TxtSequencia_Entrega.Text = ""
        FrmCadlig_Agua.TxtObservacoes.Text = ""
        FrmCadlig_Agua.TxtAgencia_Debito.Text = ""
        FrmCadlig_Agua.CmbCategoria.SelectedValue = -1
        FrmCadlig_Agua.TxtEconomias.Text = ""
        FrmCadlig_Agua.TxtCodCompromissario.Text = ""

        FrmCadlig_Agua.GridItens.Rows.Clear()
        FrmCadlig_Agua.GridBeneficios.Rows.Clear()

        ' The consumption grid is emptied here too, but Carregar does not refill it;
        ' AlimentaGRIDLeitura must be called for that.
        FrmCadlig_Agua.DtGridConsumo.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Fills a DevExpress search grid with every water record, plus the taxpayer name and street
    ''' name, ordered by number, then sets captions, widths and read-only columns. Records with no
    ''' taxpayer still appear, because the left join leaves the tb2 columns NULL and a NULL
    ''' dt_Exclusao passes the filter. Records whose taxpayer has a dt_Exclusao are left out.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim SQLCmd As New SqlClient.SqlCommand
        Dim sql As String
        Dim ds As New DataSet
        Try
            sql = "SELECT tb1.cadastro,tb1.contribuinte,tb2.nome,tb1.cod_logradouro,log.nome as endereco,tb1.numero,tb1.sequencia_entrega,tb1.complemento,tb1.bairro,tb1.quadra,tb1.lote,tb1.razao,tb1.rota,tb1.sequencia,tb1.numero_hidrometro FROM tb_cadlig_agua as tb1 left join tb_contribuinte as tb2 on tb1.contribuinte = tb2.codigo left join tb_logradouro as log on tb1.cod_logradouro = log.codigo where not cadastro is null and tb2.dt_Exclusao is null"

            sql += " ORDER BY tb1.cadastro"
            SQLCmd = New SqlClient.SqlCommand(sql, conn)

            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da1 As SqlClient.SqlDataAdapter
                da1 = New SqlClient.SqlDataAdapter(SQLCmd)

                ' Constraint checking is turned off so that rows breaking any schema inferred
                ' during Fill still load.
                ds.EnforceConstraints = False

                ' When Fill fails, the inner handler shows the message and ds keeps no table.
                ' ds.Tables(0) below then raises, and the outer handler ends the method without a
                ' message.
                da1.Fill(ds)
            Catch excp As OleDbException
                Throw New Exception("Erro BD : " & excp.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                SQLCmd.Dispose()
            End Try

            grid.DataSource = ds
            ' A DataTable's ToString returns its TableName, which is Table for the first table an
            ' adapter fills, so DataMember names that table.
            grid.DataMember = ds.Tables(0).ToString

            grid1.ClearColumnsFilter() ' Limpar Filtro de Coluna
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus ' linha Focada
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' Column indexes follow the order of the SELECT list, from 0 cadastro to 14
            ' numero_hidrometro. Adding or moving a selected column shifts every caption after it.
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
    ''' Binds the taxpayer combo to active taxpayers sorted by name, showing the name and carrying
    ''' the code as its value, which is what Carregar selects by. A failure shows a message and
    ''' keeps the previous binding.
    ''' </summary>
    Sub AlimentaContribuinte()
        Try
            Dim adp_contribuinte As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds_contribuinte As New DataSet
            adp_contribuinte.Fill(ds_contribuinte)

            FrmCadlig_Agua.CmbContribuinte.DataSource = ds_contribuinte.Tables(0).DefaultView
            FrmCadlig_Agua.CmbContribuinte.DisplayMember = "nome"
            FrmCadlig_Agua.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os contribuintes")
        End Try
    End Sub


    ''' <summary>
    ''' Binds the sector combo to every sector, shown as code - description. CAST to varchar without
    ''' a length yields at most 30 characters in SQL Server, so longer descriptions appear
    ''' shortened. Errors are discarded.
    ''' </summary>
    Sub AlimentaSetorAgua()
        Try
            Dim adp_familia As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_setor_agua order by codigo", conn)
            Dim ds_familia As New DataSet
            adp_familia.Fill(ds_familia)

            FrmCadlig_Agua.CmbCod_Setor.DataSource = ds_familia.Tables(0).DefaultView
            FrmCadlig_Agua.CmbCod_Setor.DisplayMember = "coluna12"
            FrmCadlig_Agua.CmbCod_Setor.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds the street combo to active streets sorted by name, with the street code as value, the
    ''' same code Carregar selects and BuscaLogradouroBairro looks up. Errors are discarded.
    ''' </summary>
    Sub AlimentaLogradouro()
        Try
            Dim adp_logradouro As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds_logradouro As New DataSet
            adp_logradouro.Fill(ds_logradouro)

            FrmCadlig_Agua.CmbLogradouro.DataSource = ds_logradouro.Tables(0).DefaultView
            FrmCadlig_Agua.CmbLogradouro.DisplayMember = "descr"
            FrmCadlig_Agua.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Binds the address city combo to the cities of one state, sorted by name. A state with no
    ''' cities binds an empty list, so no city remains selectable. Errors are discarded.
    ''' </summary>
    Sub AlimentaCidade(ByVal iUFID As Integer)
        Try
            Dim adp_cidade As New SqlClient.SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            adp_cidade.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim ds_cidade As New DataSet
            adp_cidade.Fill(ds_cidade)

            FrmCadlig_Agua.CmbCidade.DataSource = ds_cidade.Tables(0).DefaultView
            FrmCadlig_Agua.CmbCidade.DisplayMember = "CidNome"
            FrmCadlig_Agua.CmbCidade.ValueMember = "CidadeId"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds the address state combo, then loads the cities of the state selected once binding
    ''' completes, so the city list starts out matching that state.
    ''' </summary>
    Sub AlimentaUF()
        Try
            Dim adp_uf As New SqlClient.SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim ds_uf As New DataSet
            adp_uf.Fill(ds_uf)

            FrmCadlig_Agua.CmbUf.DataSource = ds_uf.Tables(0).DefaultView
            FrmCadlig_Agua.CmbUf.DisplayMember = "EstadoSigla"
            FrmCadlig_Agua.CmbUf.ValueMember = "EstadoID"

            AlimentaCidade(FrmCadlig_Agua.CmbUf.SelectedValue)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same query as AlimentaCidade but binds the delivery city combo, so the delivery
    ''' address can use a different state from the main one.
    ''' </summary>
    Sub AlimentaCidadeEntrega(ByVal iUFID As Integer)
        Try
            Dim adp_cidade As New SqlClient.SqlDataAdapter("select * from tb_cidades where estadoid = @EstadoID order by cidnome", conn)
            adp_cidade.SelectCommand.Parameters.Add("@EstadoId", SqlDbType.Int).Value = iUFID
            Dim ds_cidade As New DataSet
            adp_cidade.Fill(ds_cidade)

            FrmCadlig_Agua.CmbCidadeEntrega.DataSource = ds_cidade.Tables(0).DefaultView
            FrmCadlig_Agua.CmbCidadeEntrega.DisplayMember = "CidNome"
            FrmCadlig_Agua.CmbCidadeEntrega.ValueMember = "CidadeId"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Delivery counterpart of AlimentaUF: binds CmbUfEntrega and loads its cities through
    ''' AlimentaCidadeEntrega.
    ''' </summary>
    Sub AlimentaUFentrega()
        Try
            Dim adp_uf As New SqlClient.SqlDataAdapter("select * from tb_estados order by EstadoSigla", conn)
            Dim ds_uf As New DataSet
            adp_uf.Fill(ds_uf)

            FrmCadlig_Agua.CmbUfEntrega.DataSource = ds_uf.Tables(0).DefaultView
            FrmCadlig_Agua.CmbUfEntrega.DisplayMember = "EstadoSigla"
            FrmCadlig_Agua.CmbUfEntrega.ValueMember = "EstadoID"

            AlimentaCidadeEntrega(FrmCadlig_Agua.CmbUfEntrega.SelectedValue)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds the exemption combo to exemption types whose codigo_sistema is 1, shown as code -
    ''' description, with the description cut to 30 characters by the CAST. Errors are discarded.
    ''' </summary>
    Sub AlimentaIsencao()
        Try
            Dim adp_familia As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_tipoisencao where codigo_sistema = 1 order by codigo", conn)
            Dim ds_familia As New DataSet
            adp_familia.Fill(ds_familia)

            FrmCadlig_Agua.CmbCodigo_Isencao.DataSource = ds_familia.Tables(0).DefaultView
            FrmCadlig_Agua.CmbCodigo_Isencao.DisplayMember = "coluna12"
            FrmCadlig_Agua.CmbCodigo_Isencao.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds the billing code combo to the codes of the working year WkExercicio. GROUP BY reduces
    ''' the several rows a code can have to one entry per code and description. A stored code absent
    ''' from the current year has no item, so Carregar cannot select it.
    ''' </summary>
    Sub AlimentaCodigo_Cobranca()
        Try
            Dim adp_familia As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_cobranca_agua where exercicio = @exercicio group by codigo,descricao order by codigo", conn)
            adp_familia.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            Dim ds_familia As New DataSet
            adp_familia.Fill(ds_familia)

            FrmCadlig_Agua.CmbCodigo_Cobranca.DataSource = ds_familia.Tables(0).DefaultView
            FrmCadlig_Agua.CmbCodigo_Cobranca.DisplayMember = "coluna12"
            FrmCadlig_Agua.CmbCodigo_Cobranca.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the taxpayer name for a code, or empty text when the name is NULL, no row matches,
    ''' or the query fails. It writes to no control.
    ''' </summary>
    Function BuscaNomeCompromissario(ByVal codigo As Integer)
        Dim nomeCompromissario As String = ""
        Try
            Dim retorno As String = ""
            Dim cad_IMOB As New DataSet
            Dim adp_cad_IMOB As New SqlClient.SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            adp_cad_IMOB.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
            adp_cad_IMOB.Fill(cad_IMOB)
            Dim dr As DataRow = cad_IMOB.Tables(0).Rows(0)

            If Not IsDBNull(dr.Item("nome")) Then
                nomeCompromissario = dr.Item("nome").ToString
            End If


        Catch ex As Exception
            nomeCompromissario = ""
        End Try

        Return nomeCompromissario
    End Function

    ''' <summary>
    ''' Binds the bank combo to show bank - ag: agency - description, carrying only the bank code as
    ''' value. Several agencies of one bank share a value, so selecting by value picks the first
    ''' such entry in description order. Under SQL Server's default concatenation rule, a NULL
    ''' agency or description makes the whole display text NULL.
    ''' </summary>
    Sub AlimentaBanco()
        Try
            Dim adp_familia As New SqlClient.SqlDataAdapter("select banco,banco + ' - ag: ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim ds_familia As New DataSet
            adp_familia.Fill(ds_familia)

            FrmCadlig_Agua.CmbId_banco.DataSource = ds_familia.Tables(0).DefaultView
            FrmCadlig_Agua.CmbId_banco.DisplayMember = "nomeadd"
            FrmCadlig_Agua.CmbId_banco.ValueMember = "banco"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds whichever combo is passed in to the water categories, shown as code - description with
    ''' the code as value, so it can serve controls other than CmbCategoria. A failure shows a
    ''' message.
    ''' </summary>
    Public Sub AlimentaCategoria(ByVal categoria As Windows.Forms.ComboBox)
        Try
            Dim adp_Categoria As New SqlClient.SqlDataAdapter("SELECT codigo, CAST(codigo AS varchar) + ' - ' + descricao AS descricao FROM tb_agua_categoria ORDER BY codigo", conn)
            Dim dt_categoria As New DataTable

            adp_Categoria.Fill(dt_categoria)

            categoria.DataSource = dt_categoria.DefaultView
            categoria.DisplayMember = "descricao"
            categoria.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar as categorias")
        End Try
    End Sub


End Class
