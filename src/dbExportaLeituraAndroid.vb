Imports System.Data.SqlClient
Imports System.Data.SQLite

''' <summary>
''' Loads a reading sheet into the handheld reading app's SQLite database (the file the user picks):
''' table tblCadastro gets one row a connection of the sheet, in the sheet's order, with the
''' reading fields the reader fills in (leitura_atual, anormalidade, data_leitura) empty.
''' dbImportaLeitura reads the same table back. Returns "" when done, the error text otherwise.
''' </summary>
Public Class dbExportaLeituraAndroid

    Function exportar(ByVal id As Double, ByVal caminho As String) As String
        Try
            Dim da As New SqlDataAdapter("SELECT d.cadastro, co.nome, lg.nome AS logradouro, c.numero, c.complemento, c.bairro, d.hidrometro, d.sequencia, d.leitura_anterior " &
                "FROM tb_boletim_leitura_det d LEFT JOIN tb_cadlig_agua c ON c.cadastro = d.cadastro LEFT JOIN tb_contribuinte co ON co.codigo = c.contribuinte " &
                "LEFT JOIN tb_logradouro lg ON lg.codigo = c.cod_logradouro WHERE d.id_boletim_leitura = @id ORDER BY d.id", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            Dim dt As New DataTable
            da.Fill(dt)
            If dt.Rows.Count = 0 Then Return "Boletim sem ligações"

            Using cn As New SQLiteConnection("Data Source=" & caminho & ";Version=3;")
                cn.Open()
                Using tr = cn.BeginTransaction()
                    Dim cmd As New SQLiteCommand("CREATE TABLE IF NOT EXISTS tblCadastro (id_boletim INTEGER, ordem INTEGER, cadastro INTEGER, nome TEXT, " &
                        "logradouro TEXT, numero TEXT, complemento TEXT, bairro TEXT, hidrometro TEXT, sequencia INTEGER, leitura_anterior INTEGER, " &
                        "leitura_atual INTEGER, anormalidade INTEGER, data_leitura TEXT); DELETE FROM tblCadastro;", cn, tr)
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "INSERT INTO tblCadastro VALUES (@id, @ordem, @cadastro, @nome, @logradouro, @numero, @complemento, @bairro, @hidrometro, @sequencia, @leitura_anterior, 0, 0, '')"
                    Dim ordem As Integer = 0
                    For Each row As DataRow In dt.Rows
                        ordem += 1
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@id", id)
                        cmd.Parameters.AddWithValue("@ordem", ordem)
                        For Each col In New String() {"cadastro", "nome", "logradouro", "numero", "complemento", "bairro", "hidrometro", "sequencia", "leitura_anterior"}
                            cmd.Parameters.AddWithValue("@" & col, row(col))
                        Next
                        cmd.ExecuteNonQuery()
                    Next
                    tr.Commit()
                End Using
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class
