Imports System.Data.SqlClient
''' <summary>
''' Saves and reads one set of backup paths in tb_backup_caminho, and takes one value out of a
''' connection string.
''' </summary>
Public Class dbBackup
    Public Sub Gravar(ByVal caminho_servidor As String, ByVal caminho_compartilhado As String)

        Try

            Dim cmd As New SqlCommand("", conn)
            Dim instrucao As String = ""
            Dim cmdc As New SqlCommand("", conn)
            cmdc.CommandText = "Select count(*) from tb_backup_caminho"
            cmdc.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim cont As Integer = cmdc.ExecuteScalar()
            conn.Close()
            ' The count decides the statement. If any rows exist, the UPDATE has no WHERE, so it
            ' rewrites all of them. If none exist, one row is inserted.
            If cont > 0 Then

                instrucao = "UPDATE tb_backup_caminho SET caminho_servidor=@caminho_servidor, caminho_compartilhado=@caminho_compartilhado"

            Else

                instrucao = "insert into tb_backup_caminho " & _
               "(caminho_servidor,caminho_compartilhado) " & _
               "values (@caminho_servidor,@caminho_compartilhado)"
            End If

            cmd.CommandText = instrucao
            cmd.Parameters.Add("@caminho_servidor", SqlDbType.VarChar).Value = caminho_servidor
            cmd.Parameters.Add("@caminho_compartilhado", SqlDbType.VarChar).Value = caminho_compartilhado

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            Try
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs whether or not the write succeeded. Errors from the count or the write are
            ' caught in the outer block and their message is shown.
            conn.Close()
        End Try
    End Sub

    Public Sub Carregar()
        Try
            ' The boxes are cleared first so that, on an empty table, Rows(0) throws into the
            ' empty Catch and the boxes stay blank. Otherwise only the first row is shown.
            FrmBackup.txtCaminhoLocal.Clear()
            FrmBackup.txtCaminhoServidor.Clear()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("SELECT * FROM tb_backup_caminho", conn)
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            With FrmBackup
                .txtCaminhoLocal.Text = dr("caminho_compartilhado").ToString
                .txtCaminhoServidor.Text = dr("caminho_servidor").ToString
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Splits the connection string on semicolons, takes the segment at index, and returns the text
    ''' after its first equals sign, up to any second one. For "Data Source=srv;Initial Catalog=dbx"
    ''' with index 1 it returns "dbx".
    ''' </summary>
    Public Function ObterNomeBanco(ByVal StringConexao As String, ByVal index As Integer) As String
        Dim ret As String = ""
        Dim nomebanco As String = ""
        Dim partes() As String
        Dim partes2() As String
        Try
            partes = Split(StringConexao, ";")
            nomebanco = partes(index)

            partes2 = Split(nomebanco, "=")
            ret = partes2(1)
        Catch ex As Exception

        End Try
        ' An index out of range, or a segment with no equals sign, gives an empty string. Spaces
        ' around the value are not trimmed.
        Return ret
    End Function
End Class
