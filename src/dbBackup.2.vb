' Stores and reloads a pair of backup folder paths kept in tb_backup_caminho, and pulls one value
' out of a connection string. Gravar updates the stored pair when the table has any row and
' inserts a row otherwise. Carregar reads the first row back into the FrmBackup text boxes. Both
' use the shared conn.
Imports System.Data.SqlClient


Public Class dbBackup

    Public Sub Gravar(ByVal caminho_servidor As String, ByVal caminho_compartilhado As String)
        ' Any failure is shown in a message box, and the connection is closed in Finally either way.
        Try

            '--------------------- Grava dados em Sql ------------------
            Dim comandsql As New SqlCommand("", conn)
            Dim SQL As String = ""
            Dim sql_command As New SqlCommand("", conn)
            sql_command.CommandText = "Select count(*) from tb_backup_caminho"
            sql_command.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim vl As Integer = sql_command.ExecuteScalar()
            conn.Close()
            ' The UPDATE has no WHERE clause, so every existing row gets the same pair. A row is
            ' inserted only when the table is empty.
            If vl > 0 Then
                SQL = "UPDATE tb_backup_caminho SET caminho_servidor=@caminho_servidor, caminho_compartilhado=@caminho_compartilhado"
            Else
                SQL = "insert into tb_backup_caminho (caminho_servidor,caminho_compartilhado) values (@caminho_servidor,@caminho_compartilhado)"
            End If
            comandsql.CommandText = SQL
            comandsql.Parameters.Add("@caminho_servidor", SqlDbType.VarChar).Value = caminho_servidor
            comandsql.Parameters.Add("@caminho_compartilhado", SqlDbType.VarChar).Value = caminho_compartilhado
            If conn.State = ConnectionState.Closed Then conn.Open()
            comandsql.ExecuteNonQuery()
            Try
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            conn.Close()
        End Try

    End Sub

    Public Sub Carregar()

        Try
            With FrmBackup
                .txtCaminhoLocal.Clear()
                .txtCaminhoServidor.Clear()
            End With
            Dim ds As New DataSet
            Dim da = New SqlDataAdapter("SELECT * FROM tb_backup_caminho", conn)
            da.Fill(ds)
            Dim dr2 As DataRow
            ' With an empty table Rows(0) throws and the empty Catch swallows it. The boxes then
            ' stay blank from the Clear calls above.
            dr2 = ds.Tables(0).Rows(0)
            With FrmBackup
                ' The shared path column goes into txtCaminhoLocal.
                .txtCaminhoLocal.Text = dr2("caminho_compartilhado").ToString
                .txtCaminhoServidor.Text = dr2("caminho_servidor").ToString
            End With

        Catch ex As Exception

        End Try

    End Sub


    Function ObterNomeBanco(ByVal StringConexao As String, ByVal index As Integer) As String
        Dim db As String = ""
        Dim db2(), str As String
        str = ""
        Try
            ' Example: for "Server=srv;Database=Vendas" with index 1, the part is
            ' "Database=Vendas" and the result is "Vendas".
            db2 = Split(StringConexao, ";")
            str = db2(index)
            db2 = Split(str, "=")
            ' Only the text between the first and second "=" is kept. An index past the last part,
            ' or a part without "=", throws inside the Try, and an empty string is returned.
            db = db2(1)
        Catch ex As Exception

        End Try
        Return db
    End Function

End Class
