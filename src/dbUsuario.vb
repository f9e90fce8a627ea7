' Backs a user maintenance form with SQL Server access to tb_usuario, keyed and ordered by the
' usuario column. The four Move methods find a neighbouring key and pass it to Carregar, which
' clears the form through limpar and fills it from the row. Gravar reads the form's fields and
' signature picture and decides between insert and update. Every method shares the connection
' conn, opening it only when it is closed and closing it after each statement, so calls can be
' made in any order.
Imports System.Data.SqlClient
Imports System.Windows.Forms.Control

Public Class dbUsuario
    ''' <summary>
    ''' Counts the rows first so that an empty table leaves the form unchanged instead of passing
    ''' Nothing to Carregar. ExecuteScalar returns the first column of the first row, so ascending
    ''' order gives the smallest key.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try

            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_usuario"
            cmd.Connection = conn
            If (conn.State = ConnectionState.Closed) Then
                conn.Open()
            End If

            Dim registros As Integer = cmd.ExecuteScalar()
            conn.Close()

            If registros > 0 Then
                cmd.CommandText = "Select usuario from tb_usuario order by usuario"
                cmd.Connection = conn
                If (conn.State = ConnectionState.Closed) Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar())
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub MoveAnterior(ByVal codigo As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_usuario where usuario < @codigo"
            cmd.Parameters.AddWithValue("@codigo", codigo)
            cmd.Connection = conn
            If (conn.State = ConnectionState.Closed) Then
                conn.Open()
            End If

            Dim registros As Integer = cmd.ExecuteScalar()
            conn.Close()

            If registros > 0 Then
                cmd.CommandText = "Select usuario from tb_usuario where usuario < @codigo order by usuario desc"
                cmd.Connection = conn
                If (conn.State = ConnectionState.Closed) Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar())
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of MoveAnterior using ascending order: MoveProximo("bia") over ana, bia and caio
    ''' loads "caio". On the last key the count is 0 and nothing changes.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_usuario where usuario > @codigo"
            cmd.Parameters.AddWithValue("@codigo", codigo)
            cmd.Connection = conn
            If (conn.State = ConnectionState.Closed) Then
                conn.Open()
            End If

            Dim registros As Integer = cmd.ExecuteScalar()
            conn.Close()

            If registros > 0 Then
                cmd.CommandText = "Select usuario from tb_usuario where usuario > @codigo order by usuario"
                cmd.Connection = conn
                If (conn.State = ConnectionState.Closed) Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar())
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Descending order makes ExecuteScalar return the largest key.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_usuario"
            cmd.Connection = conn
            If (conn.State = ConnectionState.Closed) Then
                conn.Open()
            End If

            Dim registros As Integer = cmd.ExecuteScalar()
            conn.Close()

            If registros > 0 Then
                cmd.CommandText = "Select usuario from tb_usuario Order By usuario desc"
                cmd.Connection = conn
                If (conn.State = ConnectionState.Closed) Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar())
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the number of rows holding this exact key, typed as Object because no return type is
    ''' declared; 0 means the key is free.
    ''' </summary>
    Public Function VerificaChave(ByVal usuario As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_usuario WHERE usuario = @usuario"
        cmd.Parameters.AddWithValue("@usuario", usuario)
        cmd.Connection = conn
        If (conn.State = ConnectionState.Closed) Then
            conn.Open()
        End If

        Dim registros As Integer = cmd.ExecuteScalar()
        conn.Close()

        Return registros


    End Function
    ''' <summary>
    ''' Removes every row matching the key; a key with no match runs without error and affects no
    ''' rows.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal usuario As String)

        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_usuario WHERE usuario = @usuario"
        cmd.Parameters.AddWithValue("@usuario", usuario)
        cmd.Connection = conn
        If (conn.State = ConnectionState.Closed) Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()


    End Sub
    Public Sub Gravar(ByVal usuario As String, ByVal senha As String, ByVal nome As String, ByVal cargo As String, ByVal documento As String, ByVal adm As String, ByVal agua As String, ByVal inativo As String, ByVal inativado_user As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_usuario WHERE usuario = @chave"
        cmd.Parameters.AddWithValue("@chave", usuario)
        cmd.Connection = conn
        If (conn.State = ConnectionState.Closed) Then
            conn.Open()
        End If

        Dim registros As Integer = cmd.ExecuteScalar()
        conn.Close()
        If registros = 0 Then
            ' The INSERT names no columns, so the parameter order must match the table's column
            ' order, with assinatura between adm and agua.
            cmd.CommandText = "INSERT INTO tb_usuario VALUES (@usuario,@senha,@nome,@cargo,@documento,@adm,@assinatura,@agua,@inativo,@inativado_user)"
            cmd.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
        Else
            cmd.CommandText = "UPDATE tb_usuario SET senha = @senha,nome = @nome,cargo = @cargo,documento = @documento,adm = @adm,assinatura = @assinatura,agua=@agua,inativo=@inativo,inativado_user=@inativado_user WHERE usuario = @chave"
        End If

        cmd.Parameters.Add("@senha", SqlDbType.VarChar, 25).Value = senha
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
        cmd.Parameters.Add("@cargo", SqlDbType.VarChar, 150).Value = cargo
        cmd.Parameters.Add("@documento", SqlDbType.VarChar, 150).Value = documento
        cmd.Parameters.Add("@adm", SqlDbType.VarChar, 3).Value = adm
        cmd.Parameters.Add("@agua", SqlDbType.VarChar, 3).Value = agua
        cmd.Parameters.Add("@inativo", SqlDbType.VarChar, 1).Value = inativo
        ' The string is converted to Int when the command runs, so inativado_user must hold
        ' numeric text.
        cmd.Parameters.Add("@inativado_user", SqlDbType.Int).Value = inativado_user
        Try

            ' The signature is read straight from the form's picture box rather than passed in. No
            ' image stores NULL. Otherwise the image is re-encoded as JPEG bytes.
            With FrmUsuario
                If IsNothing(.PBAssinatura.Image) Then
                    cmd.Parameters.Add("@assinatura", SqlDbType.Image).Value = DBNull.Value
                Else
                    ' Verifica se existe imagem em assinatura. Se não tiver imagem, não insere na tabela
                    ' Cria memória de acesso randômico
                    Dim mst As New System.IO.MemoryStream
                    ' Cria um array de bytes
                    Dim imgb As Byte() = Nothing
                    ' Grava na variável mst  a imagem armazenada no PBAssinatura
                    .PBAssinatura.Image.Save(mst, System.Drawing.Imaging.ImageFormat.Jpeg)
                    ' Converte o conteudo de mst em array de bytes
                    imgb = mst.ToArray()
                    ' Libera mst da memória
                    mst = Nothing
                    ' Passa array de bytes para o campo assinatura da tabela

                    cmd.Parameters.Add("@assinatura", SqlDbType.Image).Value = imgb
                End If

            End With
        Catch ex As Exception
            ' Wrapping and rethrowing here stops the method before ExecuteNonQuery, so no row is
            ' written when the picture cannot be encoded.
            Throw New Exception("Erro ao gravar assinatura : " & ex.Message, ex)
        End Try


        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Expects the key to exist. Rows(0) throws on an empty result, which the Move methods catch
    ''' and show in a message box.
    ''' </summary>
    Public Sub Carregar(ByVal usuario As String)
        'Limpa os campos do Form
        limpar()
        Dim DS As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_usuario where usuario = @usuario", conn)
        da.SelectCommand.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
        ' SqlDataAdapter.Fill opens a closed connection itself and closes it again afterwards.
        da.Fill(DS)

        Dim dr As DataRow = DS.Tables(0).Rows(0)

        'Popula form com os campos da tabela
        FrmUsuario.TxtUsuario.Text = dr("usuario").ToString
        FrmUsuario.TxtSenha.Text = dr("senha").ToString
        FrmUsuario.TxtNome.Text = dr("nome").ToString
        FrmUsuario.TxtCargo.Text = dr("cargo").ToString
        FrmUsuario.TxtDocumento.Text = dr("documento").ToString
        FrmUsuario.CmbAdm.Text = dr("adm").ToString
        ' NULL agua and inativo fall back to "Não" and "N", the same defaults limpar sets.
        If Not IsDBNull(dr("agua")) Then
            FrmUsuario.CmbAgua.Text = dr("agua").ToString
        Else
            FrmUsuario.CmbAgua.Text = "Não"
        End If

        If Not IsDBNull(dr("inativo")) Then
            FrmUsuario.CmbInativo.Text = dr("inativo").ToString
        Else
            FrmUsuario.CmbInativo.Text = "N"
        End If


        If IsDBNull(dr("assinatura")) Then
            FrmUsuario.PBAssinatura.Image = Nothing
        Else
            ' The stream is left open because Image.FromStream needs its source stream for as long
            ' as the image is used.
            Dim mst As New System.IO.MemoryStream(CType(dr("assinatura"), Byte()))
            Dim img As Image
            img = System.Drawing.Image.FromStream(mst)
            FrmUsuario.PBAssinatura.SizeMode = PictureBoxSizeMode.StretchImage
            FrmUsuario.PBAssinatura.Image = img
        End If


    End Sub
    ''' <summary>
    ''' Resets the text fields to empty and the two combo boxes to their defaults. The picture box
    ''' is not touched, because Carregar always sets it.
    ''' </summary>
    Public Sub limpar()

        ' Apaga os posiveis dados que estejam no Form
        FrmUsuario.TxtUsuario.Text = ""
        FrmUsuario.TxtSenha.Text = ""
        FrmUsuario.TxtNome.Text = ""
        FrmUsuario.TxtCargo.Text = ""
        FrmUsuario.TxtDocumento.Text = ""
        FrmUsuario.CmbAdm.Text = ""
        FrmUsuario.CmbAgua.Text = "Não"
        FrmUsuario.CmbInativo.Text = "N"

    End Sub
    ''' <summary>
    ''' Fills the grid with active users, meaning inativo is NULL or 'N'. An empty parametro lists
    ''' all of them. Otherwise parametro1 chooses an exact match on usuario or a substring search on
    ''' nome.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        'Alimenta o GRID de dados
        Try
            Dim ds As New DataSet
            Dim strsql As String
            ' Verifica os parametros para a SQL
            If parametro = "" Then
                strsql = "SELECT id,usuario,nome,cargo,documento,adm FROM tb_usuario where (inativo is null or inativo='N') ORDER BY usuario"
            Else
                ' Comparing with True converts parametro1 to Boolean, so it is expected to hold
                ' "True" or "False".
                If parametro1 = True Then
                    strsql = "SELECT id,usuario,nome,cargo,documento,adm,inativo FROM tb_usuario WHERE usuario = @usuario and (inativo is null or inativo='N') ORDER BY usuario"
                Else
                    strsql = "SELECT id,usuario,nome,cargo,documento,adm,inativo FROM tb_usuario WHERE nome LIKE @usuario and (inativo is null or inativo='N') ORDER BY usuario"
                End If
            End If
            Dim comm As New SqlCommand(strsql, conn)
            Try
                If (conn.State = ConnectionState.Closed) Then
                    conn.Open()
                End If
                If parametro <> "" Then

                    If parametro1 = True Then
                        comm.Parameters.Add("usuario", SqlDbType.VarChar, 25).Value = parametro
                    Else
                        ' The wildcards are added to the value, not the SQL. Example: parametro
                        ' "sil" becomes "%sil%" and matches any nome containing sil.
                        comm.Parameters.Add("usuario", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If

                ' Prenche o DS com as informações da tabela
                Dim da As New SqlDataAdapter(comm)
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch myerror As OleDb.OleDbException
                Throw New Exception("Erro BD : " & myerror.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs whether Fill succeeded or not, so the connection is closed and the command
                ' disposed on every path.
                conn.Close()
                comm.Dispose()
            End Try

            ' Define os dados do GRID
            grid.DataSource = ds
            ' The grid binds to the first table Fill created. The widths then apply to the first
            ' three columns, which are id, usuario and nome in every query above.
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 100
            grid.Columns(2).Width = 250
        Catch ex As Exception

        End Try

    End Sub

End Class
