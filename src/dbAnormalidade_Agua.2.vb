' Handles the water anomaly records in tb_anormalidade_agua: it numbers, saves, deletes and looks
' them up, and fills the FrmAnormalidade_Agua form and a search grid from them. Every method uses
' the shared connection conn, opens it only if it is closed, and closes it after each query, so
' calls never leave it open for the next one. The four Move methods work out a target codigo and
' pass it to Carregar, which clears the form with limpar before filling it from that row. Gravar
' decides between insert and update by first counting rows with the given codigo.
Imports System.Data.OleDb
Imports System.Windows.Forms.DataGridView
Public Class dbAnormalidade_Agua
 ''' <summary>
 ''' Returns the next free code as the highest codigo plus one, for example 8 when the maximum is 7.
 ''' It returns 1 when the table is empty and 0 when any query fails.
 ''' </summary>
 Function codigoautomatico()
        Try
            Dim cod As Integer
            Dim CmdDB2 As New SqlClient.SqlCommand("", conn)
            CmdDB2.CommandText = "Select count(*) from tb_anormalidade_agua"
            CmdDB2.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' The count is read first because max(codigo) on an empty table yields no usable
            ' number to add 1 to.
            Dim pega As Integer = CmdDB2.ExecuteScalar
            conn.Close()

            If pega > 0 Then
                CmdDB2.CommandText = "Select max(codigo) from tb_anormalidade_agua"
                CmdDB2.Connection = conn

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                cod = CmdDB2.ExecuteScalar + 1
                conn.Close()
                Return cod
            Else


                Return 1

            End If
        Catch ex As Exception
            Return 0
        End Try
 End Function
    ''' <summary>
    ''' Loads the lowest codigo. ExecuteScalar keeps only the first column of the first row, so with
    ''' the ascending order that row is the smallest code.
    ''' </summary>
    Sub MovePrimeiro()
        Try
            'Posiciona NO primeiro registro
            Dim CmdDB2 As New SqlClient.SqlCommand("", conn)
            CmdDB2.CommandText = "Select count(*) from tb_anormalidade_agua"
            CmdDB2.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim pega As Integer = CmdDB2.ExecuteScalar
            conn.Close()

            ' With an empty table nothing is loaded and the form keeps its current contents.
            If pega > 0 Then
                CmdDB2.CommandText = "Select codigo from tb_anormalidade_agua order by codigo"
                CmdDB2.Connection = conn

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Call Carregar(CmdDB2.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the nearest lower code. With codes 3, 5 and 9 and a current codigo of 5, the
    ''' descending list of smaller codes starts at 3.
    ''' </summary>
    Sub MoveAnterior(ByVal codigo As Integer)
        Try
            'Posiciona NO registro anterior
            Dim CmdDB2 As New SqlClient.SqlCommand("", conn)
            CmdDB2.CommandText = "Select count(*) from tb_anormalidade_agua where codigo < " & codigo
            CmdDB2.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim pega As Integer = CmdDB2.ExecuteScalar
            conn.Close()

            ' A count of zero means the current record is already the first one, so the form stays
            ' as it is.
            If pega > 0 Then
                CmdDB2.CommandText = "Select codigo from tb_anormalidade_agua where codigo < " & codigo & " order by codigo desc"
                CmdDB2.Connection = conn

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Call Carregar(CmdDB2.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the nearest higher code. With codes 3, 5 and 9 and a current codigo of 5, the
    ''' ascending list of larger codes starts at 9.
    ''' </summary>
    Sub MoveProximo(ByVal codigo As Integer)
        Try
            'Posiciona NO registro seguinte
            Dim CmdDB2 As New SqlClient.SqlCommand("", conn)
            CmdDB2.CommandText = "Select count(*) from tb_anormalidade_agua where codigo > " & codigo
            CmdDB2.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim pega As Integer = CmdDB2.ExecuteScalar
            conn.Close()

            ' A count of zero means the current record is already the last one.
            If pega > 0 Then
                CmdDB2.CommandText = "Select codigo from tb_anormalidade_agua where codigo > " & codigo & " order by codigo"
                CmdDB2.Connection = conn

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Call Carregar(CmdDB2.ExecuteScalar)
                conn.Close()

            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the highest codigo, because the descending order puts it in the first row that
    ''' ExecuteScalar reads.
    ''' </summary>
    Sub MoveUltimo()
        Try
            'Posiciona NO último registro
            Dim CmdDB2 As New SqlClient.SqlCommand("", conn)
            CmdDB2.CommandText = "Select count(*) from tb_anormalidade_agua"
            CmdDB2.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim pega As Integer = CmdDB2.ExecuteScalar
            conn.Close()

            If pega > 0 Then
                CmdDB2.CommandText = "Select codigo from tb_anormalidade_agua Order By codigo desc"
                CmdDB2.Connection = conn

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Call Carregar(CmdDB2.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows have this codigo, so 0 means the code is free. It has no Try, so
    ''' connection or query errors reach the caller.
    ''' </summary>
    Function VerificaChave(ByVal codigo As Integer)
        Dim CmdDB2 As New SqlClient.SqlCommand("", conn)
        CmdDB2.CommandText = "Select count(*) from tb_anormalidade_agua WHERE codigo = " & codigo
        CmdDB2.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        Dim cod As Integer = CmdDB2.ExecuteScalar
        conn.Close()
        Return cod
    End Function

    ''' <summary>
    ''' Deletes the row with this codigo. If no row matches, nothing changes and no error is raised.
    ''' Errors are not caught here.
    ''' </summary>
    Sub DeletaRegistro(ByVal codigo As Integer)
        Dim CmdDB2 As New SqlClient.SqlCommand("", conn)
        CmdDB2.CommandText = "delete from tb_anormalidade_agua WHERE codigo = " & codigo
        CmdDB2.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        CmdDB2.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts the record when no row has this codigo and updates it otherwise. The numeric fields
    ''' arrive as text from the form.
    ''' </summary>
    Sub Gravar(ByVal codigo As Integer, ByVal descricao As String, ByVal observacao As String, ByVal m_inicial As String, ByVal m_proximo As String, ByVal m_maximo As String, ByVal zerar_leitura_ant As String, ByVal media As String)

        Dim CmdDB2 As New SqlClient.SqlCommand("", conn)
        CmdDB2.CommandText = "Select count(*) from tb_anormalidade_agua WHERE codigo = " & codigo
        CmdDB2.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        Dim cod As Integer = CmdDB2.ExecuteScalar
        conn.Close()

        ' Only the INSERT takes codigo as a parameter. The UPDATE puts codigo into its WHERE text,
        ' so @codigo is added in this branch only.
        If cod = 0 Then
            CmdDB2.CommandText = "INSERT INTO tb_anormalidade_agua(codigo,descricao,observacao,m3_inicial,m3_proximo,m3_maximo,zerar_leitura_ant,media) " & _
                                     "VALUES (@codigo,@descricao,@observacao,@m3_inicial,@m3_proximo,@m3_maximo,@zerar_leitura_ant,@media)"
            CmdDB2.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Else
            CmdDB2.CommandText = "UPDATE tb_anormalidade_agua SET descricao = @descricao,observacao = @observacao," & _
                                    "m3_inicial=@m3_inicial,m3_proximo = @m3_proximo,m3_maximo = @m3_maximo,zerar_leitura_ant=@zerar_leitura_ant,media=@media WHERE codigo = " & codigo
        End If
        ' The parameters that follow are shared by both statements. The sizes 150, 250, 3 and 1
        ' limit the text sent for each column.
        CmdDB2.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        CmdDB2.Parameters.Add("@observacao", SqlDbType.VarChar, 250).Value = observacao

        ' An empty text box is stored as NULL. Other text is given to an Int parameter and is
        ' converted when the command runs.
        If m_inicial <> "" Then
            CmdDB2.Parameters.Add("@m3_inicial", SqlDbType.Int).Value = m_inicial
        Else
            CmdDB2.Parameters.Add("@m3_inicial", SqlDbType.Int).Value = DBNull.Value
        End If
        If m_proximo <> "" Then
            CmdDB2.Parameters.Add("@m3_proximo", SqlDbType.Int).Value = m_proximo
        Else
            CmdDB2.Parameters.Add("@m3_proximo", SqlDbType.Int).Value = DBNull.Value
        End If
        If m_maximo <> "" Then
            CmdDB2.Parameters.Add("@m3_maximo", SqlDbType.Int).Value = m_maximo
        Else
            CmdDB2.Parameters.Add("@m3_maximo", SqlDbType.Int).Value = DBNull.Value
        End If

       
        CmdDB2.Parameters.Add("@zerar_leitura_ant", SqlDbType.VarChar, 3).Value = zerar_leitura_ant
        CmdDB2.Parameters.Add("@media", SqlDbType.VarChar, 1).Value = media

        ' Finally closes the connection even when the insert or update fails. The exception still
        ' reaches the caller.
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            CmdDB2.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Fills the form from the row with this codigo. The row is read at index 0, so the code must
    ''' exist. The Move methods only pass a code they have just read from the table.
    ''' </summary>
    Sub Carregar(ByVal codigo As Integer)

        ' Clearing first means a field this method does not set still shows its default value, not
        ' text from the record shown before.
        Call limpar()
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_anormalidade_agua where codigo = @codigo", conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        ' Fill opens the connection itself when it is closed and closes it again afterwards, so no
        ' explicit Open is needed here.
        da.Fill(ds)
        Dim r As DataRow
        r = ds.Tables(0).Rows(0)
        FrmAnormalidade_Agua.TxtCodigo.Text = r("codigo").ToString
        FrmAnormalidade_Agua.TxtDescricao.Text = r("descricao").ToString
        FrmAnormalidade_Agua.TxtObservacao.Text = r("observacao").ToString
        If Not IsDBNull(r("m3_inicial").ToString) Then
            FrmAnormalidade_Agua.TxtInicial.Text = r("m3_inicial").ToString
        End If
        If Not IsDBNull(r("m3_proximo").ToString) Then
            FrmAnormalidade_Agua.TxtProximo.Text = r("m3_proximo").ToString
        End If
        If Not IsDBNull(r("m3_maximo").ToString) Then
            FrmAnormalidade_Agua.TxtMaximo.Text = r("m3_maximo").ToString
        End If
        If Not IsDBNull(r("zerar_leitura_ant")) Then
            FrmAnormalidade_Agua.CmbZeraLeitura.Text = r("zerar_leitura_ant").ToString
        End If
        ' The stored media flag "S" is shown as "Sim". Any other value is shown as "Não".
        If Not IsDBNull(r("media").ToString) Then
            If r("media").ToString = "S" Then
                FrmAnormalidade_Agua.CmbMedia.Text = "Sim"
            Else
                FrmAnormalidade_Agua.CmbMedia.Text = "Não"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts the form in its empty state: all text boxes are blank and both combo boxes show "Não".
    ''' </summary>
    Sub limpar()

        FrmAnormalidade_Agua.TxtCodigo.Text = ""
        FrmAnormalidade_Agua.TxtDescricao.Text = ""
        FrmAnormalidade_Agua.TxtObservacao.Text = ""
        FrmAnormalidade_Agua.TxtInicial.Text = ""
        FrmAnormalidade_Agua.TxtProximo.Text = ""
        FrmAnormalidade_Agua.TxtMaximo.Text = ""
        FrmAnormalidade_Agua.CmbZeraLeitura.Text = "Não"
        FrmAnormalidade_Agua.CmbMedia.Text = "Não"
    End Sub
    ''' <summary>
    ''' Fills the grid with every row when parametro is empty. Otherwise parametro1 is read as a
    ''' Boolean: True matches parametro exactly against codigo, and False matches it anywhere in
    ''' descricao.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try

            Dim ds As New DataSet ' cria instância da classe DataSet
            Dim sql As String
            If parametro = "" Then
                sql = "SELECT * FROM tb_anormalidade_agua ORDER BY codigo"
            Else
                ' CBool needs parametro1 to hold Boolean text such as "True". Anything else raises
                ' an error, which the outer Catch discards, and the grid is left unchanged.
                If CBool(parametro1) Then
                    sql = "SELECT * FROM tb_anormalidade_agua WHERE codigo = @codigo ORDER BY codigo"
                Else
                    sql = "SELECT * FROM tb_anormalidade_agua WHERE descricao LIKE @nome ORDER BY descricao"
                End If
            End If
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If Not parametro = "" Then
                    If CBool(parametro1) Then
                        cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else

                        ' The wildcards on both sides find the text anywhere in the description,
                        ' so "bom" becomes "%bom%".
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If

                End If

                Dim da As New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)


            Catch oExcept As OleDbException
                Throw New Exception("Erro BD : " & oExcept.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try

            ' The grid is bound to the first table of the DataSet. The first three columns are
            ' given widths of 50, 50 and 470.
            With grid
                .DataSource = ds
                .DataMember = ds.Tables(0).ToString
                .Columns.Item(0).Width = 50
                .Columns.Item(1).Width = 50
                .Columns.Item(2).Width = 470
            End With
        Catch ex As Exception

        End Try
    End Sub
End Class
