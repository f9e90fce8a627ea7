' Manages CNAE records in tb_cnae_fiscal for the FrmCNAE form. It proposes the next numeric code,
' loads a record into the form's text boxes and steps through records in numeric code order. It
' also checks, saves and deletes records and fills search grids. Database calls share CadSis.conn
' (or conn), open it only when it is found closed, and mostly close it right after each statement.
' Loading a record marks, in the document-type grid that ALIMENTA_GRID fills, which types are
' linked to that code in tb_cnae_fiscal_documentos, and GravarRegistrosDocumentos writes those
' selections back.
Imports System.Data.SqlClient

Public Class dbCNAE
    ''' <summary>
    ''' Returns the next free code: the largest numeric codigo plus one, 1 for an empty table, and 0
    ''' when any step fails, such as a codigo that cannot convert to int. Example: codes "3", "12"
    ''' and "7" give max 12, so 13; a text comparison would have picked "7".
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim query As SqlCommand = New SqlCommand("", CadSis.conn)
            query.CommandText = "Select count(*) from tb_cnae_fiscal"
            query.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            ' The count guards the empty table, where MAX yields NULL and adding 1 would throw,
            ' making the result 0 instead of 1.
            Dim existe = CInt(query.ExecuteScalar)
            CadSis.conn.Close()
            If existe > 0 Then
                Dim id As Integer
                query.CommandText = "Select max(convert(int, codigo)) from tb_cnae_fiscal"
                query.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                id = query.ExecuteScalar + 1
                CadSis.conn.Close()
                codigoautomatico = id
            Else
                codigoautomatico = 1
            End If
        Catch ex As Exception
            codigoautomatico = 0
        End Try
    End Function
    ''' <summary>
    ''' Binds every document type to the DevExpress grid with an extra leading Seleção checkbox
    ''' column that always starts unchecked (bit 0). VeririficarDocumentos later sets that column
    ''' and GravarRegistrosDocumentos reads it.
    ''' </summary>
    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl,
                             ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView)

        Try

            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()

            consultaGridView.Columns.Clear()


            Dim consultaSql As String


            ' The columns are configured below by position (n = 0, 1, 2), so this SELECT list must
            ' keep the order Seleção, codigo, descricao.
            consultaSql = "SELECT CONVERT (BIT,'0') AS Seleção, codigo,descricao from tb_fiscal_tipodocumento order by codigo"


            Dim da As New SqlClient.SqlDataAdapter(consultaSql, conn)


            Dim ds As New DataSet
            da.Fill(ds)

            consultaGridControl.DataSource = ds
            ' DataTable.ToString returns the table name, so DataMember points at the single table
            ' the adapter filled.
            consultaGridControl.DataMember = ds.Tables(0).ToString


            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = True

            Dim n As Integer = -1


            'Requerido

            n += 1
            consultaGridView.Columns(n).Visible = True
            consultaGridView.Columns(n).Caption = "Requerido"
            consultaGridView.Columns(n).Width = 40
            ' Only the checkbox column is editable; code and description stay read-only.
            consultaGridView.Columns(n).OptionsColumn.AllowEdit = True
            consultaGridView.Columns(n).OptionsColumn.AllowMove = False


            'codigo

            n += 1
            consultaGridView.Columns(n).Visible = True
            consultaGridView.Columns(n).Caption = "Codigo"
            consultaGridView.Columns(n).Width = 30
            consultaGridView.Columns(n).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(n).OptionsColumn.AllowMove = False


            'descricao
            n += 1
            consultaGridView.Columns(n).Visible = True
            consultaGridView.Columns(n).Caption = "Descricao"
            consultaGridView.Columns(n).Width = 300
            consultaGridView.Columns(n).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(n).OptionsColumn.AllowMove = False
        Catch ex As Exception
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the code and description boxes on the default FrmCNAE instance and leaves the
    ''' document grid as it is.
    ''' </summary>
    Sub Limpar()
        With FrmCNAE
            .TxtCodigo.Clear()
            .TxtDescricao.Clear()

        End With
    End Sub
    ''' <summary>
    ''' Fills the form from the row whose codigo matches exactly as text, then refreshes the
    ''' document checkboxes for it. The fields are cleared first, so a failed load leaves them
    ''' empty. A missing code fails at Rows(0), and the exception goes to the caller.
    ''' </summary>
    Sub Carregar(ByVal codigo As String)
        Try
            Limpar()
            Dim ds As New DataSet
            Dim dadapter As New SqlClient.SqlDataAdapter("Select * from tb_cnae_fiscal where codigo = @codigo", CadSis.conn)
            dadapter.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            dadapter.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            With FrmCNAE
                .TxtCodigo.Text = dr("codigo").ToString
                .TxtDescricao.Text = dr("descricao").ToString
                VeririficarDocumentos(.TxtCodigo.Text)
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record with the lowest numeric code, because ExecuteScalar returns only the first
    ''' row's codigo of the ordered query. Nothing happens on an empty table, and errors show a
    ''' message.
    ''' </summary>
    Sub MovePrimeiro()
        Try
            Dim comando As New SqlCommand("", CadSis.conn)
            comando.CommandText = "Select count(*) from tb_cnae_fiscal"
            comando.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim existe = CInt(comando.ExecuteScalar)
            CadSis.conn.Close()
            If existe > 0 Then
                comando.CommandText = "Select codigo from tb_cnae_fiscal order by convert(int, codigo)"
                comando.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                ' Carregar runs while the connection is open, and VeririficarDocumentos closes it,
                ' so the Close below may find it already closed.
                Carregar(comando.ExecuteScalar())
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the nearest record with a smaller numeric code, using descending order so the first
    ''' row is the closest. Example: with codes 3, 5 and 9, current 5 loads 3; from 3 the count is 0
    ''' and the form keeps its record. Errors are discarded without a message.
    ''' </summary>
    Sub MoveAnterior(ByVal codigo As String)
        Try
            Dim comando As New SqlCommand("", CadSis.conn)
            comando.CommandText = "Select count(*) from tb_cnae_fiscal where codigo < convert(int, @codigo)"
            comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            comando.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim existe = CInt(comando.ExecuteScalar)
            CadSis.conn.Close()
            If existe > 0 Then
                comando.CommandText = "Select codigo from tb_cnae_fiscal where codigo < convert(int, @codigo) order by convert(int, codigo) desc"
                comando.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(comando.ExecuteScalar())
                CadSis.conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors MoveAnterior: the first row of the ascending list above the current code is the next
    ''' one. With codes 3, 5 and 9, current 5 loads 9, and from 9 nothing changes.
    ''' </summary>
    Sub MoveProximo(ByVal codigo As String)
        Try
            Dim comando As New SqlCommand("", CadSis.conn)
            comando.CommandText = "Select count(*) from tb_cnae_fiscal where codigo > convert(int, @codigo)"
            comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            comando.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim existe = CInt(comando.ExecuteScalar)
            CadSis.conn.Close()
            If existe > 0 Then
                comando.CommandText = "Select codigo from tb_cnae_fiscal where codigo > convert(int, @codigo) order by convert(int, codigo)"
                comando.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(comando.ExecuteScalar())
                CadSis.conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Loads the highest numeric code by taking the first row of the descending order. On an empty
    ''' table nothing is loaded, and errors are discarded.
    ''' </summary>
    Sub MoveUltimo()
        Try
            Dim comando As New SqlCommand("", CadSis.conn)
            comando.CommandText = "Select count(*) from tb_cnae_fiscal"
            comando.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Dim existe = CInt(comando.ExecuteScalar)
            CadSis.conn.Close()
            If existe > 0 Then
                comando.CommandText = "Select codigo from tb_cnae_fiscal order by convert(int, codigo) desc"
                comando.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Carregar(comando.ExecuteScalar())
                CadSis.conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns how many rows have exactly this codigo, so 0 means the key is free; exceptions are
    ''' not caught here.
    ''' </summary>
    Function VerificaChave(ByVal codigo As String)
        Dim comando As New SqlCommand("", CadSis.conn)
        comando.CommandText = "Select count(*) from tb_cnae_fiscal WHERE codigo = @codigo"
        comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        comando.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim id = CInt(comando.ExecuteScalar)
        CadSis.conn.Close()
        VerificaChave = id
    End Function
    Sub DeletaRegistro(ByVal codigo As String)
        Dim comando As New SqlCommand("", CadSis.conn)
        ' The code is matched after conversion to int, while VerificaChave and Carregar compare it
        ' as given.
        comando.CommandText = "delete from tb_cnae_fiscal WHERE codigo = convert(int, @codigo)"
        comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        comando.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        comando.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Removes every document-type link of a CNAE code. GravarRegistrosDocumentos only inserts, so
    ''' calling this first keeps one link per pair. VeririficarDocumentos needs that, because it
    ''' checks a box only when the count is exactly 1.
    ''' </summary>
    Sub DeletaRegistroDocumentos(ByVal codigo As String)
        Dim comando As New SqlCommand("", CadSis.conn)
        comando.CommandText = "delete from tb_cnae_fiscal_documentos WHERE cnae = @codigo"
        comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        comando.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        comando.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Inserts one link row for each checked grid row, taking the document type from its codigo
    ''' column. The DataSource must be a DataSet shaped like ALIMENTA_GRID's, with a boolean Seleção
    ''' column. Unchecked rows are skipped, not deleted.
    ''' </summary>
    Public Sub GravarRegistrosDocumentos(cnae As String)
        Dim dsNota As New DataSet
        dsNota = FrmCNAE.notasGridControl.DataSource
        For Each row As DataRow In dsNota.Tables(0).Rows
            If row.Item("Seleção") = True Then
                Dim comando As New SqlCommand("", CadSis.conn)
                comando.CommandText = "INSERT INTO tb_cnae_fiscal_documentos (cnae, codigo_tipodocumento) VALUES (@cnae, @codigo_tipodocumento)"
                comando.Parameters.Add("@cnae", SqlDbType.VarChar).Value = cnae
                comando.Parameters.Add("@codigo_tipodocumento", SqlDbType.Int).Value = row.Item("codigo")
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                comando.ExecuteScalar()
                CadSis.conn.Close()
                comando = Nothing
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets each grid row's Seleção from the link table with one count query per document type. A
    ''' count of 1 checks the row, and 0 or any other count clears it. The grid's DataSource must
    ''' already hold a DataSet like the one from ALIMENTA_GRID.
    ''' </summary>
    Sub VeririficarDocumentos(cnae As String)
        Dim dsNota As New DataSet
        Dim id As Integer = 0
        dsNota = FrmCNAE.notasGridControl.DataSource
        For Each row As DataRow In dsNota.Tables(0).Rows
            Dim comando As New SqlCommand("", CadSis.conn)
            comando.CommandText = "select count(*) from tb_cnae_fiscal_documentos where cnae=@cnae and codigo_tipodocumento=@codigo_tipodocumento"
            comando.Parameters.Add("@cnae", SqlDbType.VarChar).Value = cnae
            comando.Parameters.Add("@codigo_tipodocumento", SqlDbType.Int).Value = row.Item("codigo")
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            id = CInt(comando.ExecuteScalar)
            CadSis.conn.Close()
            If id = 1 Then
                row.Item("Seleção") = True
            Else
                row.Item("Seleção") = False
            End If
            comando = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Chooses between insert and update. A non-empty codigo_antigo that differs from codigo means
    ''' a rename and forces an update without a lookup; otherwise the count of rows with codigo
    ''' decides. Examples: new "15" with codigo_antigo "" and no such row inserts; "10" renamed to
    ''' "11" updates row 10 to 11; "10" kept as "10" finds 1 row and updates it. References in
    ''' tb_cadastro_fiscal_cnae then follow to the new code.
    ''' </summary>
    Sub Gravar(ByVal codigo As String, ByVal descricao As String, ByVal codigo_antigo As String)
        Dim comando As New SqlCommand("", CadSis.conn)
        Dim existe As Integer
        If codigo_antigo <> codigo And codigo_antigo <> "" Then
            existe = 1
        Else
            comando.CommandText = "Select count(*) from tb_cnae_fiscal WHERE codigo = @codigo_existe"
            comando.Parameters.Add("@codigo_existe", SqlDbType.VarChar).Value = codigo
            comando.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            existe = CInt(comando.ExecuteScalar)
            CadSis.conn.Close()
        End If

        If existe = 0 Then
            comando.CommandText = "INSERT INTO tb_cnae_fiscal (codigo, descricao) VALUES (@codigo,@descricao)"
        Else
            comando.CommandText = "UPDATE tb_cnae_fiscal SET codigo=@codigo, descricao = @descricao WHERE codigo = @codigo_antigo"
            comando.Parameters.Add("@codigo_antigo", SqlDbType.VarChar).Value = codigo_antigo
        End If
        ' The UPDATE also sets codigo, which is how a rename takes effect. Parameters match by
        ' name, so adding them after @codigo_antigo is fine.
        comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        ' descricao is sent with a declared size of 150.
        comando.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        comando.ExecuteNonQuery()
        CadSis.conn.Close()
        AtualizaFiscal(codigo, codigo_antigo)
    End Sub
    ''' <summary>
    ''' Repoints every tb_cadastro_fiscal_cnae row from codigo_antigo to codigo; when both are
    ''' equal, the rows are rewritten unchanged.
    ''' </summary>
    Sub AtualizaFiscal(ByVal codigo As String, ByVal codigo_antigo As String)
        Dim comando As New SqlCommand("", CadSis.conn)
        comando.CommandText = "UPDATE tb_cadastro_fiscal_cnae SET cnae=@codigo WHERE cnae = @codigo_antigo"
        comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        comando.Parameters.Add("@codigo_antigo", SqlDbType.VarChar).Value = codigo_antigo
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        comando.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Fills a WinForms grid with CNAE codes. An empty parametro lists them all. Otherwise
    ''' parametro1, converted from text such as "True" to Boolean, chooses a prefix search on codigo
    ''' or a substring search on descricao. Text that converts to neither value throws and is
    ''' silently dropped by the outer Catch.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim selectSQL As String
            Dim ds As New DataSet()
            If parametro = "" Then
                selectSQL = "SELECT codigo, descricao FROM tb_cnae_fiscal order by codigo"
            Else
                If parametro1 = True Then
                    selectSQL = "SELECT codigo, descricao FROM tb_cnae_fiscal WHERE codigo like @codigo order by codigo"
                Else
                    selectSQL = "SELECT codigo, descricao FROM tb_cnae_fiscal WHERE descricao LIKE @nome ORDER BY descricao"
                End If

            End If

            Dim cmd As New System.Data.SqlClient.SqlCommand(selectSQL, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                If parametro <> "" Then
                    If parametro1 = True Then
                        ' Example: "12" becomes "12%" and matches "120" and "1234"; any % or _
                        ' typed by the user also acts as a LIKE wildcard.
                        cmd.Parameters.Add("codigo", SqlDbType.VarChar).Value = parametro + "%"
                    Else
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" + parametro + "%"
                    End If

                End If

                Dim da As New System.Data.SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch exc As OleDb.OleDbException
                Throw New Exception("Erro BD : " & exc.Message)
            Catch ex As Exception
                ' After a failed query the method goes on with an empty DataSet, so Tables(0)
                ' below throws and the outer empty Catch ends it silently.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' Widths are set by position: column 0 is codigo, and column 1 is descricao, which
            ' fills the remaining width.
            grid.Columns(0).Width = 80
            grid.Columns(1).Width = 200
            grid.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Catch ex As Exception

        End Try

    End Sub

End Class
