Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports System.Runtime.InteropServices

''' <summary>
''' Each method opens the shared conn only when it is closed and closes it again after every
''' command, so no call leaves the connection open for the next one. Several methods read and write
''' controls on the default FrmCNAE instance.
''' </summary>
Public Class dbCNAE

#Region "Funcoes Genericas"

    ''' <summary>
    ''' Returns the next numeric code: the largest code read as an integer, plus 1. For example,
    ''' codes "3", "12" and "7" compare as 3, 12 and 7, so the result is 13. An empty table returns
    ''' 1, and any failure returns 0. The declaration has no type, so the value comes back as
    ''' Object.
    ''' </summary>
    Public Function codigoautomatico()
        Try
            Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
            Dim linhas As Integer
            Dim codigomaximo As Integer
            comando.CommandText = "Select count(*) from tb_cnae_fiscal"
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            linhas = comando.ExecuteScalar
            conn.Close()
            ' The count is checked first so that an empty table returns 1 and the code never adds
            ' 1 to the NULL that max gives over no rows.
            If linhas > 0 Then
                comando.CommandText = "Select max(convert(int, codigo)) from tb_cnae_fiscal"
                comando.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                codigomaximo = comando.ExecuteScalar + 1
                conn.Close()
                Return codigomaximo
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the document-type checklist from scratch. It clears the old binding and columns,
    ''' binds a fresh DataSet, then sets up the three columns by position. VeririficarDocumentos and
    ''' GravarRegistrosDocumentos later read this same DataSet through FrmCNAE.notasGridControl.
    ''' </summary>
    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As GridControl, ByVal consultaGridView As GridView)
        Dim consultaDataSet As DataSet
        Try
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()
            Dim strComandoSQL As String
            ' The constant BIT column gives every row an unchecked Seleção flag. It is the only
            ' editable column and the field that the save and verify methods read and write.
            strComandoSQL = "SELECT CONVERT (BIT,'0') AS Seleção, codigo,descricao from tb_fiscal_tipodocumento order by codigo"
            Dim objMySqlDataAdapter = New SqlDataAdapter(strComandoSQL, conn)
            consultaDataSet = New DataSet()
            objMySqlDataAdapter.Fill(consultaDataSet)
            consultaGridControl.DataSource = consultaDataSet
            ' The DataMember is taken from the name of the first table the adapter filled, so the
            ' grid binds to that table and not to the DataSet as a whole.
            consultaGridControl.DataMember = consultaDataSet.Tables(0).ToString()
            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = True
            ' The index starts at -1 and is increased before each block. Blocks 0, 1 and 2 line up
            ' with Seleção, codigo and descricao in the SELECT order, so reordering the query
            ' changes which column each block sets up.
            Dim i As Integer = -1
            '***AEÇÃO REQUERIDO
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Requerido"
            consultaGridView.Columns(i).Width = 40
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = True
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False
            '*** CODIGO DE DOCUMENTOO
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Codigo"
            consultaGridView.Columns(i).Width = 30
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False
            '*** DESCRICAO DO DOCUMENTO
            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Descricao"
            consultaGridView.Columns(i).Width = 300
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False
        Catch ex As Exception
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region "Funcoes Basicas"

    ''' <summary>
    ''' Empties only the code and description boxes. The document checklist is reset later by
    ''' VeririficarDocumentos during Carregar.
    ''' </summary>
    Public Sub Limpar()
        With FrmCNAE
            .TxtCodigo.Clear()
            .TxtDescricao.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Fills the form with one code and then marks its document types. Rows(0) throws when no row
    ''' matches, and the exception is re-thrown to the caller. The document grid must already be
    ''' bound by ALIMENTA_GRID, because VeririficarDocumentos casts its DataSource to a DataSet.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As String)
        Try
            Dim sql As New DataSet
            Limpar()
            Dim cmd As New SqlDataAdapter("Select * from tb_cnae_fiscal where codigo = @codigo", conn)
            cmd.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            cmd.Fill(sql)

            Dim dados As DataRow = sql.Tables(0).Rows(0)
            With FrmCNAE
                .TxtCodigo.Text = dados("codigo").ToString
                .TxtDescricao.Text = dados("descricao").ToString
                ' The value passed is the text just placed in the box, so the checklist always
                ' matches the code shown on the form.
                VeririficarDocumentos(.TxtCodigo.Text)
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record with the smallest numeric code. When the table is empty, nothing happens.
    ''' Any error, including one raised inside Carregar, is reported in a message box.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
            Dim linhas As Integer
            comando.CommandText = "Select count(*) from tb_cnae_fiscal"
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            linhas = comando.ExecuteScalar
            conn.Close()
            If linhas > 0 Then
                comando.CommandText = "Select codigo from tb_cnae_fiscal order by convert(int, codigo)"
                comando.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' ExecuteScalar returns only the first row of the ordered result, which here is
                ' the lowest code.
                Carregar(comando.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the nearest record below the given code. The count query first confirms that such a
    ''' record exists. With codes 3, 7 and 12 and the current code 7, the descending query returns 3
    ''' first. With the current code 3, the count is 0 and the form keeps its record.
    ''' </summary>
    Public Sub MoveAnterior(ByVal codigo As String)
        Try
            Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
            Dim linhas As Integer
            comando.CommandText = "Select count(*) from tb_cnae_fiscal where codigo < @codigo"
            comando.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            linhas = comando.ExecuteScalar
            conn.Close()
            If linhas > 0 Then
                comando.CommandText = "Select codigo from tb_cnae_fiscal where codigo < @codigo order by convert(int, codigo) desc"
                comando.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(comando.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of MoveAnterior. With codes 3, 7 and 12 and the current code 7, the ascending query
    ''' returns 12 first. At the last code, nothing is loaded.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As String)
        Try
            Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
            Dim linhas As Integer
            comando.CommandText = "Select count(*) from tb_cnae_fiscal where codigo > @codigo"
            comando.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            linhas = comando.ExecuteScalar
            conn.Close()
            If linhas > 0 Then
                comando.CommandText = "Select codigo from tb_cnae_fiscal where codigo > @codigo order by convert(int, codigo)"
                comando.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(comando.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record with the largest numeric code. The descending order puts it in the first
    ''' row, which is what ExecuteScalar returns. Errors are swallowed as in the other navigation
    ''' methods.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
            Dim linhas As Integer
            comando.CommandText = "Select count(*) from tb_cnae_fiscal"
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            linhas = comando.ExecuteScalar
            conn.Close()
            If linhas > 0 Then
                comando.CommandText = "Select codigo from tb_cnae_fiscal order by convert(int, codigo) desc"
                comando.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(comando.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows have exactly this code, so a positive result means the key is already
    ''' in use. There is no Try block, so database errors reach the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal codigo As String)
        Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
        Dim retorno As Integer
        comando.CommandText = "Select count(*) from tb_cnae_fiscal WHERE codigo = @codigo"
        comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        retorno = comando.ExecuteScalar
        conn.Close()
        Return retorno
    End Function

    ''' <summary>
    ''' Removes only the tb_cnae_fiscal row. Its rows in tb_cnae_fiscal_documentos are removed
    ''' separately by DeletaRegistroDocumentos.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As String)
        Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
        comando.CommandText = "delete from tb_cnae_fiscal WHERE codigo = @codigo"
        comando.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Clears every document-type link for one code. GravarRegistrosDocumentos only inserts, so
    ''' this must run before it when a code's document links are being rewritten.
    ''' </summary>
    Public Sub DeletaRegistroDocumentos(ByVal codigo As String)
        Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
        comando.CommandText = "delete from tb_cnae_fiscal_documentos WHERE cnae = @codigo"
        comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts one link row for each checked document type in the grid's DataSet. Unchecked rows
    ''' are skipped, and existing links are left alone. Without a prior DeletaRegistroDocumentos,
    ''' rows that are already linked are inserted again.
    ''' </summary>
    Public Sub GravarRegistrosDocumentos(ByVal cnae As String)
        Dim consultaDados As DataSet
        consultaDados = FrmCNAE.notasGridControl.DataSource
        For Each linha As DataRow In consultaDados.Tables(0).Rows
            ' Seleção is the BIT column from ALIMENTA_GRID, edited by the user in the Requerido
            ' column.
            If linha.Item("Seleção") = True Then
                Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
                comando.CommandText = "INSERT INTO tb_cnae_fiscal_documentos (cnae, codigo_tipodocumento) VALUES (@cnae, @codigo_tipodocumento)"
                comando.Parameters.Add("@cnae", SqlDbType.VarChar).Value = cnae
                comando.Parameters.Add("@codigo_tipodocumento", SqlDbType.Int).Value = linha.Item("codigo")
                If conn.State = ConnectionState.Closed Then conn.Open()
                comando.ExecuteScalar()
                conn.Close()
                comando = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets each checklist row from the database with one count query per document type. A row is
    ''' checked only when the count is exactly 1, so a type linked twice shows as unchecked.
    ''' </summary>
    Public Sub VeririficarDocumentos(ByVal cnae As String)
        Dim consultaDados As DataSet
        Dim retorno As Integer = 0

        consultaDados = FrmCNAE.notasGridControl.DataSource
        For Each linha As DataRow In consultaDados.Tables(0).Rows
            Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
            comando.CommandText = "select count(*) from tb_cnae_fiscal_documentos where cnae=@cnae and codigo_tipodocumento=@codigo_tipodocumento"
            comando.Parameters.Add("@cnae", SqlDbType.VarChar).Value = cnae
            comando.Parameters.Add("@codigo_tipodocumento", SqlDbType.Int).Value = linha.Item("codigo")
            If conn.State = ConnectionState.Closed Then conn.Open()
            retorno = comando.ExecuteScalar
            conn.Close()
            If retorno = 1 Then
                linha.Item("Seleção") = True
            Else
                linha.Item("Seleção") = False
            End If
            comando = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Chooses between an insert and an update. When codigo_antigo is non-empty and differs from
    ''' codigo, the record is being renamed, so it updates the row found by the old code. Otherwise
    ''' it counts rows with the new code: 0 means an insert, and anything else means an update WHERE
    ''' codigo = codigo_antigo. For example, a new record with codigo_antigo "" and codigo "15" not
    ''' in the table is inserted, while editing "15" with codigo_antigo "15" updates it in place.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As String, ByVal descricao As String, ByVal codigo_antigo As String)
        Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
        Dim existe As Integer
        If codigo_antigo <> codigo And codigo_antigo <> "" Then
            existe = 1
        Else
            comando.CommandText = "Select count(*) from tb_cnae_fiscal WHERE codigo = @codigo"
            comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            existe = comando.ExecuteScalar
            conn.Close()
            ' The parameters are cleared because @codigo is added again for the insert or update,
            ' and the command would reject the same name twice.
            comando.Parameters.Clear()
        End If
        If existe = 0 Then
            comando.CommandText = "INSERT INTO tb_cnae_fiscal (codigo, descricao) VALUES (@codigo,@descricao)"
        Else
            comando.CommandText = "UPDATE tb_cnae_fiscal SET codigo=@codigo, descricao = @descricao WHERE codigo = @codigo_antigo"
            comando.Parameters.Add("@codigo_antigo", SqlDbType.VarChar).Value = codigo_antigo
        End If
        comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        comando.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()
        ' Runs after every save so that tax registrations that point at the old code follow it to
        ' the new one. When the code is unchanged, the update rewrites rows with the same value.
        AtualizaFiscal(codigo, codigo_antigo)
    End Sub


    ''' <summary>
    ''' Moves every tb_cadastro_fiscal_cnae row from codigo_antigo to codigo. It changes nothing
    ''' when no row carries the old code.
    ''' </summary>
    Public Sub AtualizaFiscal(ByVal codigo As String, ByVal codigo_antigo As String)
        Dim comando As New System.Data.SqlClient.SqlCommand("", conn)
        comando.CommandText = "UPDATE tb_cadastro_fiscal_cnae SET cnae=@codigo WHERE cnae = @codigo_antigo"
        comando.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        comando.Parameters.Add("@codigo_antigo", SqlDbType.VarChar).Value = codigo_antigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Fills a search grid. An empty parametro lists every code. Otherwise parametro1 is converted
    ''' from its text to Boolean: True searches for codes that start with parametro, and False
    ''' searches for descriptions that contain it. For example, "47" with "True" matches "4711" but
    ''' not "1470". Description searches are sorted by description, and the others by code.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim conjuntoDeDados As New DataSet
            Dim sqlData As String = ""
            If parametro = "" Then
                sqlData = "SELECT codigo, descricao FROM tb_cnae_fiscal order by codigo"
            Else
                If parametro1 = True Then
                    sqlData = "SELECT codigo, descricao FROM tb_cnae_fiscal WHERE codigo like @codigo order by codigo"
                Else
                    sqlData = "SELECT codigo, descricao FROM tb_cnae_fiscal WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If
            Dim cmd As New SqlCommand(sqlData, conn)

            Try
                '--- Só abre a conexão se estiver fechada
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                '--- Havendo parâmetro para a consulta, o adiciona ao comando SQL
                If parametro <> "" Then
                    If parametro1 = True Then
                        cmd.Parameters.Add("codigo", SqlDbType.VarChar).Value = parametro + "%"
                    Else
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" + parametro + "%"
                    End If
                End If
                Dim da As New SqlDataAdapter(cmd)
                ' Constraint checking is turned off for the fill, so rows the adapter loads are
                ' not checked against any keys or constraints on the DataSet.
                conjuntoDeDados.EnforceConstraints = False
                da.Fill(conjuntoDeDados)
                '=========== AQUI NESTE BLOCO CATCH, QUE TRATA OS POSSÍVEIS ERROS  =========
            Catch ex As OleDb.OleDbException
                '--- Tratamento dos erros do banoco de dados
                Throw New Exception("Erro BD : " + ex.Message)
            Catch ex As Exception
                ' After this message, execution goes on to the binding below. If no table was
                ' filled, Tables(0) then throws, and the outer Catch swallows that silently.
                MsgBox(ex.Message)
            Finally
                '--- Em todos os casos, fechamos a conexão
                conn.Close()
                ' The Finally block runs on success and on every handled error, so the shared
                ' connection is closed and the command disposed either way.
                cmd.Dispose()
            End Try
            grid.DataSource = conjuntoDeDados
            grid.DataMember = conjuntoDeDados.Tables(0).ToString()
            ' Column 0 holds the code at a fixed width. Column 1, the description, is set to Fill
            ' so that it takes the remaining grid width.
            grid.Columns(0).Width = 80
            grid.Columns(1).Width = 200
            grid.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
