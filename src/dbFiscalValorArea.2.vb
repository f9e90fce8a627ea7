' Maintains tb_fiscal_valor_area records, keyed by codigo together with exercicio, for the
' FrmFiscalValorArea form. Carregar copies one record into the form's text boxes after Limpar
' blanks them. The four navigation methods find a neighbouring key in (exercicio, codigo) order
' and pass it to Carregar. Gravar inserts or updates after counting the rows with that key, and
' VerificaChave returns the same count. DeletaRegistro removes a record, and AlimentaGrid lists
' all records or filters them by code or description text.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class dbFiscalValorArea

    ''' <summary>
    ''' Returns the number of rows with this codigo and exercicio: 0 means the key is free, and 1 or
    ''' more means it exists.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As Integer, ByVal exercicio As Integer)
        Dim comando As New SqlClient.SqlCommand("", conn)
        comando.CommandText = "Select count(*) from tb_fiscal_valor_area WHERE codigo = @codigo AND exercicio = @exercicio"
        comando.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim result As Integer = comando.ExecuteScalar
        conn.Close()
        Return result
    End Function

    ''' <summary>
    ''' Deletes the record with this key. A missing key deletes nothing and raises no error, and
    ''' exceptions here are not caught, so they reach the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer, ByVal exercicio As Integer)
        Dim comando As New SqlClient.SqlCommand("", conn)
        comando.CommandText = "delete from tb_fiscal_valor_area WHERE codigo = @codigo AND exercicio = @exercicio"
        comando.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Upsert in two steps: the count chooses between INSERT and UPDATE, and the same command
    ''' object then runs the chosen statement.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As Integer, ByVal exercicio As Integer, ByVal descricao As String, ByVal medida_inicial As Decimal, ByVal medida_final As Decimal, ByVal unidade As String, ByVal quantidade As Decimal, ByVal periodo As String)

        Dim comando As New SqlClient.SqlCommand("", conn)
        comando.CommandText = "Select count(*) from tb_fiscal_valor_area WHERE codigo = @cod AND exercicio = @exerc"
        comando.Parameters.Add("@cod", SqlDbType.Int).Value = codigo
        comando.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim result As Integer = comando.ExecuteScalar
        conn.Close()

        ' The count parameters are named @cod and @exerc, so adding @codigo and @exercicio below
        ' does not duplicate names in the command's collection. The leftover count parameters are
        ' sent along but not referenced.
        If result = 0 Then

            comando.CommandText = "INSERT INTO tb_fiscal_valor_area (exercicio, codigo, descricao, medidaini, medidafin, unidade, quantidade, periodo) VALUES (@exercicio, @codigo, @descricao, @medidaini, @medidafin, @unidade, @quantidade, @periodo)"

        Else

            comando.CommandText = "UPDATE tb_fiscal_valor_area SET descricao = @descricao, medidaini = @medidaini, medidafin = @medidafin, unidade = @unidade, quantidade = @quantidade, periodo = @periodo WHERE codigo = @codigo and exercicio = @exercicio"

        End If

        ' The parameters are added once, after the text is chosen, because both statements use the
        ' same eight names.
        comando.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comando.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
        comando.Parameters.Add("@medidaini", SqlDbType.Decimal).Value = medida_inicial
        comando.Parameters.Add("@medidafin", SqlDbType.Decimal).Value = medida_final
        comando.Parameters.Add("@unidade", SqlDbType.VarChar).Value = unidade
        comando.Parameters.Add("@quantidade", SqlDbType.Decimal).Value = quantidade
        comando.Parameters.Add("@periodo", SqlDbType.VarChar).Value = periodo


        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Limpar runs first, so when no record matches, Rows(0) throws, the form stays blank and the
    ''' exception message is shown. Note the argument order, exercicio before codigo. Callers pass
    ''' values read as strings, and these are converted implicitly to the Integer parameters.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal codigo As Integer)
        Try
            Limpar()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_fiscal_valor_area where codigo = @codigo and exercicio = @exercicio", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            Dim rr As DataRow = ds.Tables(0).Rows(0)

            With FrmFiscalValorArea
                .txtExercicio.Text = rr.Item("exercicio").ToString
                .txtCodigo.Text = rr.Item("codigo").ToString
                .txtDescricao.Text = rr.Item("descricao").ToString
                .txtMedidaInicial.Text = rr.Item("medidaini").ToString
                .txtMedidaFinal.Text = rr.Item("medidafin").ToString
                .txtUnidade.Text = rr.Item("unidade").ToString
                .txtQuantidade.Text = rr.Item("quantidade").ToString
                .txtPeriodo.Text = rr.Item("periodo").ToString

            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Blanks the eight text boxes of FrmFiscalValorArea that Carregar fills.
    ''' </summary>
    Public Sub Limpar()
        With FrmFiscalValorArea
            .txtExercicio.Text = ""
            .txtCodigo.Text = ""
            .txtDescricao.Text = ""
            .txtMedidaInicial.Text = ""
            .txtMedidaFinal.Text = ""
            .txtUnidade.Text = ""
            .txtQuantidade.Text = ""
            .txtPeriodo.Text = ""

        End With
    End Sub
    ''' <summary>
    ''' Loads the lowest key in (exercicio, codigo) order. On an empty table Rows(0) throws, and the
    ''' exception goes to the caller with the form already blank.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Limpar()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_fiscal_valor_area order by exercicio, codigo", conn)
            da.Fill(ds)
            Dim rr As DataRow = ds.Tables(0).Rows(0)
            Call Carregar(rr.Item("exercicio").ToString, rr.Item("codigo").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Steps forward by key: the next record is the smallest (exercicio, codigo) greater than the
    ''' current one. From (2023, 5) it picks (2023, 7) if that exists, otherwise the first code of
    ''' 2024 or later. Past the last record Rows(0) throws, and the catch reloads the current record
    ''' so the form stays on it.
    ''' </summary>
    Public Sub moveproximo(ByVal exercicio As Integer, ByVal codigo As Integer)
        Try
            Limpar()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("select top 1 *, (cast(exercicio as varchar) + cast(codigo as varchar)) as controle from tb_fiscal_valor_area where exercicio > @exercicio or (exercicio = @exercicio and codigo > @codigo) order by exercicio, codigo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim rr As DataRow = ds.Tables(0).Rows(0)
            Call Carregar(rr.Item("exercicio").ToString, rr.Item("codigo").ToString)
        Catch ex As Exception
            Call Carregar(exercicio, codigo)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors moveproximo with the comparisons and sort reversed. From (2023, 5) it takes the
    ''' highest code below 5 in 2023, otherwise the last record of an earlier year. Before the first
    ''' record, the current record is reloaded.
    ''' </summary>
    Public Sub moveanterior(ByVal exercicio As Integer, ByVal codigo As Integer)
        Try
            Limpar()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("select top 1 *, (cast(exercicio as varchar) + cast(codigo as varchar)) as controle from tb_fiscal_valor_area where exercicio < @exercicio or (exercicio = @exercicio and codigo < @codigo) order by exercicio desc, codigo desc", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim rr As DataRow = ds.Tables(0).Rows(0)
            Call Carregar(rr.Item("exercicio").ToString, rr.Item("codigo").ToString)
        Catch ex As Exception
            Call Carregar(exercicio, codigo)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the highest key by sorting in descending order and taking the first row. As in
    ''' MovePrimeiro, an empty table throws to the caller.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Limpar()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_fiscal_valor_area order by exercicio desc, codigo desc", conn)
            da.Fill(ds)
            Dim rr As DataRow = ds.Tables(0).Rows(0)
            Call Carregar(rr.Item("exercicio").ToString, rr.Item("codigo").ToString)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' An empty parametro lists every record. Otherwise, parametro1 True looks up an exact codigo,
    ''' and False searches descricao with LIKE, ordered by description.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As Boolean)

        Try

            Dim ds As New DataSet
            Dim query As String
            If parametro = "" Then
                query = "SELECT * FROM tb_fiscal_valor_area ORDER BY exercicio, codigo"

            Else

                If parametro1 = True Then
                    query = "SELECT * FROM tb_fiscal_valor_area WHERE codigo = @codigo ORDER BY exercicio, codigo"
                Else
                    query = "SELECT * FROM tb_fiscal_valor_area WHERE descricao LIKE @descricao ORDER BY descricao"
                End If


            End If


            Dim cmd As New SqlCommand(query, conn)

            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 = True Then
                        ' The text goes into an Int parameter and is converted when the command
                        ' runs. Non-numeric text fails at that point: the message box shows the
                        ' error and the data set is left without a table.
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else

                        ' The text is wrapped in % so it matches anywhere in descricao: "lote"
                        ' becomes "%lote%".
                        cmd.Parameters.Add("descricao", SqlDbType.VarChar).Value = "%" & parametro & "%"

                    End If
                End If
                Dim x As New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                x.Fill(ds)
            Catch ex As OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            ' If the fill failed, Tables(0) throws here and the empty outer Catch leaves the grid
            ' as it was.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            ' Headers are set by position, so they assume SELECT * returns exercicio, codigo,
            ' descricao, medidaini, medidafin, unidade, quantidade, periodo in that order.
            grid.Columns(0).HeaderText = "Exercício"
            grid.Columns(1).HeaderText = "Código"
            grid.Columns(2).HeaderText = "Descrição"
            grid.Columns(3).HeaderText = "Média Inicial"
            grid.Columns(4).HeaderText = "Média Final"
            grid.Columns(5).HeaderText = "Unidade"
            grid.Columns(6).HeaderText = "Quantidade"
            grid.Columns(7).HeaderText = "Período"


            grid.Columns(0).Width = 30
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470
            grid.Columns(3).Width = 90
            grid.Columns(4).Width = 90
            grid.Columns(5).Width = 470
            grid.Columns(6).Width = 50
            grid.Columns(7).Width = 470

            ' AllCells sizing takes over from the fixed widths above, so the columns fit their
            ' content.
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        Catch ex As Exception

        End Try

    End Sub


End Class
