Imports System.Data
Imports System.Data.SqlClient
Imports System.data.OleDb
''' <summary>
''' Data-access helper for the rate form. Every method uses the shared conn or writes straight into
''' the controls of Arrecadacao.FrmIndice. A rate is keyed by exercicio, divida and qtd_dias. Rows
''' are never physically removed: a row is current only while dt_exclusao is null.
''' </summary>
Public Class dbIndice

    ''' <summary>
    ''' Resets the form for a new entry. exercicio comes from WkExercicio, and the rate and limit
    ''' fields become zero text written with a comma decimal separator.
    ''' </summary>
    Public Sub limpar()

        Arrecadacao.FrmIndice.TxtExercicio.Text = WkExercicio
        ' Selects the first debt type; this throws if the combo has no items.
        Arrecadacao.FrmIndice.CmbDivida.SelectedIndex = 0
        Arrecadacao.FrmIndice.TxtQtd_Dias.Text = ""
        Arrecadacao.FrmIndice.TxtMulta.Text = "0,00"
        Arrecadacao.FrmIndice.TxtJuros.Text = "0,00"
        Arrecadacao.FrmIndice.TxtLeiCobranca.Text = ""
        Arrecadacao.FrmIndice.cmbmultadiaria.Text = "Não"
        Arrecadacao.FrmIndice.TxtLimiteMulta.Text = "0,00"
        Arrecadacao.FrmIndice.TxtLeiCobrancaJuros.Text = ""

    End Sub


    ''' <summary>
    ''' Returns the count of current rows for the key. It comes back as an Object because no return
    ''' type is declared, so 0 means the key is free.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal divida As String, ByVal qtd_dias As Integer)

        Dim comm As New SqlCommand("", conn)
        Dim existe As Integer = 0


        comm.CommandText = "Select count(*) from tb_indice WHERE exercicio = @exercicio and divida = @divida and qtd_dias = @qtd_dias and dt_exclusao is null"
        comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comm.Parameters.Add("@divida", SqlDbType.VarChar, 3).Value = divida
        comm.Parameters.Add("@qtd_dias", SqlDbType.Int).Value = qtd_dias
        comm.Connection = conn

        'AbreBanco
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        existe = comm.ExecuteScalar()

        'FechaBanco
        conn.Close()

        Return existe

    End Function
    Public Sub Gravar(ByVal exercicio As Integer, ByVal divida As String, ByVal qtd_dias As Integer, ByVal multa As Decimal, ByVal juros As Decimal, ByVal leicobranca As String, ByVal multa_diaria As String, ByVal limite_multa As Decimal, ByVal leicobranca_juros As String)
        Dim comm As New SqlCommand("", conn)
        Dim existe As Integer = 0


        ' Repeats the count query from VerificaChave inline, so Gravar decides by itself whether a
        ' current row must be retired first.
        comm.CommandText = "Select count(*) from tb_indice WHERE exercicio = @exercicio and divida = @divida and qtd_dias = @qtd_dias and dt_exclusao is null"
        comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comm.Parameters.Add("@divida", SqlDbType.VarChar, 3).Value = divida
        comm.Parameters.Add("@qtd_dias", SqlDbType.Int).Value = qtd_dias
        comm.Connection = conn

        'AbreBanco
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        existe = comm.ExecuteScalar()

        'FechaBanco
        conn.Close()

        ' Replacement is a soft delete followed by an insert. For example, saving exercicio 2024,
        ' divida "ABC", qtd_dias 30 when one current row exists stamps that row with dt_exclusao
        ' and the user, then inserts the new values, so the old rate remains as history. With a
        ' count of 0 only the insert runs.
        If existe = 1 Then 'EXISTE REGISTRO, DELETA PARA GRAVAR NOVAMENTE
            DeletaRegistro(exercicio, divida, qtd_dias)
        End If

        ' The same command object is reused, so the count query's parameters are dropped before
        ' parameters with the same names are added for the insert.
        comm.Parameters.Clear()
        comm.CommandText = "INSERT INTO tb_indice(exercicio,divida,qtd_dias,multa,juros,leicobranca,multa_diaria,usuario,limite_multa,leicobranca_juros) VALUES (@exercicio,@divida,@qtd_dias,@multa,@juros,@leicobranca,@multa_diaria,@usuario,@limite_multa,@leicobranca_juros)"

        comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comm.Parameters.Add("@divida", SqlDbType.VarChar, 3).Value = divida
        comm.Parameters.Add("@qtd_dias", SqlDbType.Int).Value = qtd_dias
        comm.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
        comm.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
        comm.Parameters.Add("@leicobranca", SqlDbType.VarChar, 250).Value = leicobranca
        comm.Parameters.Add("@multa_diaria", SqlDbType.VarChar, 3).Value = multa_diaria
        comm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        comm.Parameters.Add("@limite_multa", SqlDbType.Decimal).Value = limite_multa
        comm.Parameters.Add("@leicobranca_juros", SqlDbType.VarChar, 250).Value = leicobranca_juros

        'AbreBanco
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        comm.ExecuteNonQuery()

        'FechaBanco
        conn.Close()


    End Sub

    ''' <summary>
    ''' Binds the current rows of one exercicio to the grid, ordered by divida and then qtd_dias.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer)
        Try
            Dim ds As New DataSet
            Dim query As String = "SELECT * FROM tb_indice where exercicio = @exercicio and dt_exclusao is null ORDER BY divida,qtd_dias"
            Dim comm = New SqlCommand(query, conn)

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                comm.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                Dim da As SqlDataAdapter = New SqlDataAdapter(comm)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch err As OleDbException
                Throw New Exception("Erro BD : " & err.Message)
            Catch exc As Exception
                ' On a query error the message is shown and execution continues. ds then holds no
                ' table, so Tables(0) below throws, and the empty outer Catch leaves the grid as
                ' it was.
                MsgBox(exc.Message)
            Finally
                conn.Close()
                comm.Dispose()

            End Try

            grid.DataSource = ds
            ' DataTable.ToString returns the TableName, which Fill sets to "Table", so the grid
            ' binds to that table.
            grid.DataMember = ds.Tables(0).ToString

            Dim colunaGrid As DataGridViewColumn
            ' These widths assume SELECT * returns at least five columns, in table order; with
            ' fewer, the throw lands in the outer Catch.
            colunaGrid = grid.Columns(0)
            colunaGrid.Width = 50
            colunaGrid = grid.Columns(1)
            colunaGrid.Width = 50
            colunaGrid = grid.Columns(2)
            colunaGrid.Width = 50
            colunaGrid = grid.Columns(3)
            colunaGrid.Width = 50
            colunaGrid = grid.Columns(4)
            colunaGrid.Width = 50

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Loads one current rate into the form after clearing it with limpar. An active row must exist
    ''' for the key, for example one confirmed by VerificaChave, otherwise Rows(0) throws.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal divida As String, ByVal qtd_dias As Integer)
        Dim da As SqlDataAdapter

        limpar()

        Dim ds As New DataSet

        da = New SqlDataAdapter("Select * from tb_indice where exercicio = @exercicio and divida=@divida and qtd_dias=@qtd_dias and dt_exclusao is null", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@divida", SqlDbType.VarChar, 3).Value = divida
        da.SelectCommand.Parameters.Add("@qtd_dias", SqlDbType.Int).Value = qtd_dias
        ' Fill opens conn itself when it is closed and closes it again afterwards, so no explicit
        ' open or close is needed here.
        da.Fill(ds)

        Dim row As DataRow
        row = ds.Tables(0).Rows(0)

        ' Values are copied as their default ToString text, so decimals such as multa appear in
        ' the current culture's number format.
        Arrecadacao.FrmIndice.TxtExercicio.Text = row.Item("exercicio").ToString
        Arrecadacao.FrmIndice.CmbDivida.Text = row.Item("divida").ToString
        Arrecadacao.FrmIndice.TxtQtd_Dias.Text = row.Item("qtd_dias").ToString
        Arrecadacao.FrmIndice.TxtMulta.Text = row.Item("multa").ToString
        Arrecadacao.FrmIndice.TxtJuros.Text = row.Item("juros").ToString
        Arrecadacao.FrmIndice.TxtLeiCobranca.Text = row.Item("leicobranca").ToString
        Arrecadacao.FrmIndice.cmbmultadiaria.Text = row.Item("multa_diaria").ToString
        Arrecadacao.FrmIndice.TxtLimiteMulta.Text = row.Item("limite_multa").ToString
        Arrecadacao.FrmIndice.TxtLeiCobrancaJuros.Text = row.Item("leicobranca_juros").ToString


    End Sub

    ''' <summary>
    ''' Retires the current row for the key instead of deleting it, recording the local time and
    ''' WkCodUsuario. Rows already retired are not touched, and if nothing matches, nothing is
    ''' updated.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal divida As String, ByVal qtd_dias As Integer)

        Dim comm As New SqlCommand("", conn)
        comm.CommandText = "update tb_indice set dt_exclusao = @data_exclusao,usuario_exclusao=@usuario WHERE exercicio = @exercicio and divida = @divida and qtd_dias = @qtd_dias and dt_exclusao is null"

        comm.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        comm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comm.Parameters.Add("@divida", SqlDbType.VarChar, 3).Value = divida
        comm.Parameters.Add("@qtd_dias", SqlDbType.Int).Value = qtd_dias
        comm.Connection = conn

        'AbreBanco
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        comm.ExecuteNonQuery()

        'FechaBanco
        conn.Close()

    End Sub

End Class
