' Stores and loads one free-text observation for each sistema and cadastro pair in tb_observacoes,
' through the shared connection conn, and shows the loaded text in FrmObservacoes.TxtObservacoes.
' Gravar counts the matching rows first, then reuses the same command to run either an INSERT or
' an UPDATE. Carregar clears the text box before loading, so a pair with no row leaves it empty.
Imports System.Data.SqlClient

Public Class dbObservacoes

    Public Sub Gravar(ByVal sistema As Integer, ByVal cadastro As Double, ByVal observacoes As String)
        '----------------------------------------------------------------
        '   Grava o codigo do Sistema
        '----------------------------------------------------------------
        Dim cmd As New SqlCommand("", conn)

        '----------------------------------------------------------------
        '   Verifica se o Registro existe
        '----------------------------------------------------------------
        cmd.CommandText = "Select count(*) from tb_observacoes WHERE sistema = @sistema and cadastro = @cadastro"
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        ' These two parameters stay on cmd and are reused by the INSERT or UPDATE below, so their
        ' names must match in all three statements.
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

        cmd.Connection = conn

        ' Opens conn only if it is closed, but the lines below close it in any case, even if a
        ' caller had left it open.
        If conn.State = ConnectionState.Closed Then conn.Open()

        ' The count comes back as an Object and is converted to Integer. Zero means no row exists
        ' yet, which selects the INSERT.
        Dim x As Integer = cmd.ExecuteScalar()

        conn.Close()

        '----------------------------------------------------------------
        '   Incluir / Altera
        '----------------------------------------------------------------
        If x = 0 Then
            ' No column list is given, so the table must have exactly these three columns in this
            ' order.
            cmd.CommandText = "INSERT INTO tb_observacoes VALUES (@sistema,@cadastro,@observacoes)"
        Else
            cmd.CommandText = "UPDATE tb_observacoes SET observacoes = @observacoes WHERE sistema = @sistema and cadastro = @cadastro"
        End If

        ' Added only after the count query has run, since that query does not use it. Both the
        ' INSERT and the UPDATE need it.
        cmd.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
        '---------------------------------------------------------------
        '   Abre e Fecha Banco
        '---------------------------------------------------------------
        If conn.State = ConnectionState.Closed Then conn.Open()

        cmd.ExecuteNonQuery()

        conn.Close()

    End Sub

    Public Sub Carregar(ByVal sistema As Integer, ByVal cadastro As Double)

        Call limpar()

        '----------------------------------------------------------------
        '   Define as variaveis de carga
        '----------------------------------------------------------------
        Dim Ds As DataSet = New DataSet
        ' Fill opens and closes conn by itself when it is closed.
        Dim DataAdapter As New SqlDataAdapter("Select * from tb_observacoes where sistema = @sistema and cadastro=@cadastro", conn)

        DataAdapter.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        DataAdapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

        '----------------------------------------------------------------
        '   Executa a Carga
        '----------------------------------------------------------------
        DataAdapter.Fill(Ds)

        '----------------------------------------------------------------
        '   Verifica se tem registro
        '----------------------------------------------------------------
        If Ds.Tables(0).Rows.Count > 0 Then

            ' Only the first row is read. Gravar keeps at most one row per pair.
            Dim Dr As DataRow = Ds.Tables(0).Rows(0)

            FrmObservacoes.TxtObservacoes.Text = Dr("observacoes").ToString()

        End If
    End Sub

    Public Sub limpar()
        FrmObservacoes.TxtObservacoes.Text = ""
    End Sub

End Class
