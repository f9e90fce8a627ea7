' Reads and writes rows of tb_indice, keyed by exercicio, divida and qtd_dias, and moves values
' between those rows and the FrmIndice controls. Rows are never removed: a row is active while
' dt_exclusao is null, and DeletaRegistro stamps that date and the user on it. Gravar saves a
' change by stamping the current active row and then inserting a new one, so earlier values remain
' as stamped rows. Every method uses the shared connection conn, opening it only when it is closed
' and closing it after each statement, so calls leave it closed. Carregar calls limpar before it
' fills the form, and AlimentaGrid lists one exercicio's active rows in a grid.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class dbIndice
    Public Sub limpar()
        ' Puts the form back to its defaults, with the year taken from WkExercicio and decimal
        ' fields written with a comma separator, as in "0,00".
        FrmIndice.TxtExercicio.Text = WkExercicio
        FrmIndice.CmbDivida.SelectedIndex = 0
        FrmIndice.TxtQtd_Dias.Text = ""
        FrmIndice.TxtMulta.Text = "0,00"
        FrmIndice.TxtJuros.Text = "0,00"
        FrmIndice.TxtLeiCobranca.Text = ""
        FrmIndice.CmbMultaDiaria.Text = "Não"
        FrmIndice.TxtLimiteMulta.Text = "0,00"
        FrmIndice.TxtLeiCobrancaJuros.Text = ""
    End Sub
    ''' <summary>
    ''' Counts only active rows for the key. The function declares no return type, so the Integer
    ''' comes back as Object. A result of 0 means the key is free.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal divida As String, ByVal qtd_dias As Integer)
        Dim sqlQuery As New SqlCommand("", conn)
        sqlQuery.CommandText = "Select count(*) from tb_indice WHERE exercicio = " & exercicio & " and divida = @divida and qtd_dias = " & qtd_dias & " and dt_exclusao is null"
        sqlQuery.Parameters.Add("@divida", SqlDbType.VarChar, 3).Value = divida
        sqlQuery.Connection = conn
        If (conn.State = ConnectionState.Closed) Then
            conn.Open()
        End If
        Dim iQtdChaves As Integer = sqlQuery.ExecuteScalar() ' tenho num. de chaves
        conn.Close()
        Return iQtdChaves
    End Function
    Public Sub Gravar(ByVal exercicio As Integer, ByVal divida As String, ByVal qtd_dias As Integer, ByVal multa As Decimal, ByVal juros As Decimal, ByVal leicobranca As String, ByVal multa_diaria As String, limite_multa As Decimal, leicobranca_juros As String)
        Dim sqlQuery As New SqlCommand("", conn)
        sqlQuery.CommandText = "Select count(*) from tb_indice WHERE exercicio = " & exercicio & " and divida = @divida and qtd_dias = " & qtd_dias & " and dt_exclusao is null"
        sqlQuery.Parameters.Add("@divida", SqlDbType.VarChar, 3).Value = divida
        sqlQuery.Connection = conn
        If (conn.State = ConnectionState.Closed) Then
            conn.Open()
        End If
        Dim iQtdChaves As Integer = sqlQuery.ExecuteScalar() ' tenho num. de chaves
        conn.Close()
        ' Only a count of exactly 1 stamps the old row. With 0, the insert adds the first active
        ' row for the key. With a larger count, nothing is stamped before the insert.
        If iQtdChaves = 1 Then ' existe chave - deleta registro
            DeletaRegistro(exercicio, divida, qtd_dias)
        End If
        ' The same command object is reused for the insert, so the @divida parameter left from the
        ' count is dropped before the insert's full set is added.
        sqlQuery.Parameters.Clear()
        sqlQuery.CommandText = "INSERT INTO tb_indice(exercicio,divida,qtd_dias,multa,juros,leicobranca,multa_diaria,usuario,limite_multa,leicobranca_juros) VALUES (@exercicio,@divida,@qtd_dias,@multa,@juros,@leicobranca,@multa_diaria,@usuario,@limite_multa,@leicobranca_juros)"
        sqlQuery.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sqlQuery.Parameters.Add("@divida", SqlDbType.VarChar, 3).Value = divida
        sqlQuery.Parameters.Add("@qtd_dias", SqlDbType.Int).Value = qtd_dias
        sqlQuery.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
        sqlQuery.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
        sqlQuery.Parameters.Add("@leicobranca", SqlDbType.VarChar, 250).Value = leicobranca
        sqlQuery.Parameters.Add("@multa_diaria", SqlDbType.VarChar, 3).Value = multa_diaria
        ' The saving user comes from WkCodUsuario rather than from an argument, the same value
        ' DeletaRegistro stamps as usuario_exclusao.
        sqlQuery.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        sqlQuery.Parameters.Add("@limite_multa", SqlDbType.Decimal).Value = limite_multa
        sqlQuery.Parameters.Add("@leicobranca_juros", SqlDbType.VarChar, 250).Value = leicobranca_juros
        If (conn.State = ConnectionState.Closed) Then
            conn.Open()
        End If
        sqlQuery.ExecuteNonQuery()
        conn.Close()
    End Sub
    ' Exibe os indices 
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer)
        Try
            Dim ds As New DataSet ' cria conjunto de tabelas na memória
            Dim sqlQuery As String = "SELECT * FROM tb_indice where exercicio = @exercicio and dt_exclusao is null ORDER BY divida,qtd_dias"
            Dim cmd As New SqlCommand(sqlQuery, conn)
            Try
                If (conn.State = ConnectionState.Closed) Then
                    conn.Open()
                End If
                cmd.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                Dim da As New SqlDataAdapter(cmd)
                ' With constraints switched off, Fill does not stop on schema constraint checks
                ' while loading the rows.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch dbex As OleDbException
                Throw New Exception("Erro BD : " & dbex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds ' define a fonte do grid
            ' Fill names its first table "Table", and ToString returns that name, so the grid
            ' binds to the loaded result.
            grid.DataMember = ds.Tables(0).ToString() ' alimenta os itens do grid (mesmo nome da tabela)
            ' definindo Largura das colunas
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
            grid.Columns(3).Width = 50
            grid.Columns(4).Width = 50
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Carregar(ByVal exercicio As Integer, ByVal divida As String, ByVal qtd_dias As Integer)
        limpar()
        Dim rs As New DataSet()
        ' The adapter opens and closes conn itself when conn is closed, so no explicit Open is
        ' needed here.
        Dim cmd As New SqlDataAdapter("Select * from tb_indice where exercicio = @exercicio and divida=@divida and qtd_dias=@qtd_dias and dt_exclusao is null", conn)
        cmd.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.SelectCommand.Parameters.Add("@divida", SqlDbType.VarChar, 3).Value = divida
        cmd.SelectCommand.Parameters.Add("@qtd_dias", SqlDbType.Int).Value = qtd_dias
        cmd.Fill(rs)
        ' If no active row matches, Rows(0) throws to the caller after limpar has already reset
        ' the form.
        Dim recset As DataRow = rs.Tables(0).Rows(0)
        FrmIndice.TxtExercicio.Text = recset.Item("exercicio").ToString
        FrmIndice.CmbDivida.Text = recset.Item("divida").ToString
        FrmIndice.TxtQtd_Dias.Text = recset.Item("qtd_dias").ToString
        FrmIndice.TxtMulta.Text = recset.Item("multa").ToString
        FrmIndice.TxtJuros.Text = recset.Item("juros").ToString
        FrmIndice.TxtLeiCobranca.Text = recset.Item("leicobranca").ToString
        FrmIndice.CmbMultaDiaria.Text = recset.Item("multa_diaria").ToString
        FrmIndice.TxtLimiteMulta.Text = recset.Item("limite_multa").ToString
        FrmIndice.TxtLeiCobrancaJuros.Text = recset.Item("leicobranca_juros").ToString
    End Sub

    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal divida As String, ByVal qtd_dias As Integer)
        Dim sqlQuery As New SqlCommand("", conn)
        ' Carimba Data de Exclusao
        sqlQuery.CommandText = "update tb_indice set dt_exclusao = @data_exclusao,usuario_exclusao=@usuario WHERE exercicio = " & exercicio & " and divida = @divida and qtd_dias = " & qtd_dias & " and dt_exclusao is null"
        sqlQuery.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now()
        sqlQuery.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        sqlQuery.Parameters.Add("@divida", SqlDbType.VarChar, 3).Value = divida
        sqlQuery.Connection = conn
        If (conn.State = ConnectionState.Closed) Then
            conn.Open()
        End If
        sqlQuery.ExecuteNonQuery()
        conn.Close()
    End Sub

End Class
