' Provides the data access for the user form: it reads, browses, saves and deletes rows of
' tb_usuario and copies them into the FrmUsuario controls. Every method goes through the shared
' conn, opening it only when it is closed and closing it after each command. The four Move methods
' each find a target usuario key and pass it to Carregar. Carregar calls limpar first and then
' fills the form from one row. Gravar goes the other way, reading the signature image from the
' form and writing an INSERT or UPDATE.
Imports System.IO
Imports System.Data.SqlClient

Public Class dbUsuario

    ''' <summary>
    ''' Runs a count first so an empty table leaves the form untouched. The key it finds is then
    ''' loaded through Carregar. Any error is only shown in a message box.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim codigo As Integer = 0

            cmd.CommandText = "Select count(*) from tb_usuario"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            codigo = cmd.ExecuteScalar
            conn.Close()


            If codigo > 0 Then
                ' ExecuteScalar returns the first column of the first row, so ordering ascending
                ' yields the lowest key under the server's collation.
                cmd.CommandText = "Select usuario from tb_usuario order by usuario"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

   
    ''' <summary>
    ''' Moves to the nearest key below codigo. With keys ana, bruno and carla, passing bruno counts
    ''' 1 row and then loads ana. Passing ana counts 0, so the form keeps its current record. A
    ''' Nothing codigo is sent as an empty string.
    ''' </summary>
    Public Sub MoveAnterior(ByVal codigo As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim tcodigo As Integer = 0

            cmd.CommandText = "Select count(*) from tb_usuario where usuario < @codigo"
            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = If(codigo, "")
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            tcodigo = cmd.ExecuteScalar
            conn.Close()

            If tcodigo > 0 Then
                ' Descending order makes ExecuteScalar pick the largest key that is still smaller
                ' than codigo, which is the immediate predecessor.
                cmd.CommandText = "Select usuario from tb_usuario where usuario < @codigo order by usuario desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of MoveAnterior. With keys ana, bruno and carla, passing bruno loads carla. Passing
    ''' carla finds no rows and changes nothing.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As String)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim tcodigo As Integer = 0

            cmd.CommandText = "Select count(*) from tb_usuario where usuario > @codigo"
            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = If(codigo, "")
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            tcodigo = cmd.ExecuteScalar
            conn.Close()

            If tcodigo > 0 Then
                cmd.CommandText = "Select usuario from tb_usuario where usuario > @codigo order by usuario"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same as MovePrimeiro, except the descending order makes ExecuteScalar return the highest
    ''' key.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim codigo As Integer = 0

            cmd.CommandText = "Select count(*) from tb_usuario"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            codigo = cmd.ExecuteScalar
            conn.Close()


            If codigo > 0 Then
                cmd.CommandText = "Select usuario from tb_usuario Order By usuario desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the number of rows whose usuario equals the argument, so 0 means the key is free.
    ''' There is no As clause, so the count comes back typed as Object. Database errors are not
    ''' caught here and reach the caller.
    ''' </summary>
    Public Function VerificaChave(ByVal usuario As String)
        Dim cmds As New SqlCommand("", conn)
        Dim resultado As Integer

        cmds.CommandText = "Select count(*) from tb_usuario WHERE usuario = @usuario"
        cmds.Parameters.Add("@usuario", SqlDbType.VarChar).Value = If(usuario, "")
        cmds.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        resultado = cmds.ExecuteScalar
        conn.Close()
        Return resultado
    End Function

    ''' <summary>
    ''' Deletes every row matching usuario. Errors propagate to the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal usuario As String)
        Dim cmds As New SqlCommand("", conn)

        cmds.CommandText = "delete from tb_usuario WHERE usuario = @usuario"
        cmds.Parameters.Add("@usuario", SqlDbType.VarChar).Value = If(usuario, "")
        cmds.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmds.ExecuteNonQuery()
        conn.Close()


    End Sub
    Public Sub Gravar(ByVal usuario As String, ByVal senha As String, ByVal nome As String, cargo As String, documento As String, adm As String, agua As String, inativo As String, inativado_user As String)
        Dim cmds As New SqlCommand("", conn)
        Dim resultado As Integer
        cmds.CommandText = "Select count(*) from tb_usuario WHERE usuario = @chave"
        cmds.Parameters.Add("@chave", SqlDbType.VarChar).Value = If(usuario, "")
        cmds.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        resultado = cmds.ExecuteScalar
        conn.Close()
        If resultado = 0 Then
            ' The INSERT names no columns, so the VALUES order must match the table's column
            ' order, with assinatura between adm and agua.
            cmds.CommandText = "INSERT INTO tb_usuario VALUES (@usuario,@senha,@nome,@cargo,@documento,@adm,@assinatura,@agua,@inativo,@inativado_user)"
            ' @usuario is only needed by the INSERT. The UPDATE keeps the key unchanged through
            ' @chave, which is still attached from the count query.
            cmds.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
        Else
            cmds.CommandText = "UPDATE tb_usuario SET senha = @senha,nome = @nome,cargo = @cargo,documento = @documento,adm = @adm,assinatura = @assinatura,agua=@agua,inativo=@inativo,inativado_user=@inativado_user WHERE usuario = @chave"
        End If

        cmds.Parameters.Add("@senha", SqlDbType.VarChar, 25).Value = senha
        cmds.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
        cmds.Parameters.Add("@cargo", SqlDbType.VarChar, 150).Value = cargo
        cmds.Parameters.Add("@documento", SqlDbType.VarChar, 150).Value = documento
        cmds.Parameters.Add("@adm", SqlDbType.VarChar, 3).Value = adm
        cmds.Parameters.Add("@agua", SqlDbType.VarChar, 3).Value = agua
        cmds.Parameters.Add("@inativo", SqlDbType.VarChar, 1).Value = inativo
        ' The string inativado_user is bound to an Int parameter, so it must hold numeric text
        ' when the command executes.
        cmds.Parameters.Add("@inativado_user", SqlDbType.Int).Value = inativado_user

        Try
            With FrmUsuario
                ' An empty picture box stores NULL. Otherwise the image is re-encoded as JPEG into
                ' a byte array for the image column.
                If (IsNothing(.PBAssinatura.Image)) Then
                    cmds.Parameters.Add("@assinatura", SqlDbType.Image).Value = DBNull.Value
                Else
                    Dim ms As New MemoryStream()
                    Dim imageBT As Byte() = Nothing
                    .PBAssinatura.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                    imageBT = ms.ToArray
                    ms = Nothing
                    cmds.Parameters.Add("@assinatura", SqlDbType.Image).Value = imageBT
                End If
            End With
        Catch ex As Exception
            ' Wraps any encoding failure with a prefixed message and keeps the original as the
            ' inner exception. Nothing has been written yet at this point.
            Throw New Exception("Erro ao gravar assinatura : " & ex.Message, ex)
        End Try
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmds.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Clears the form, then loads the single row for usuario. If no row matches, Rows(0) throws
    ''' after the fields have already been cleared. The Move callers catch that and show it in a
    ''' message box.
    ''' </summary>
    Public Sub Carregar(ByVal usuario As String)
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim dr As DataRow

        limpar()

        ds = New DataSet
        da = New SqlDataAdapter("Select * from tb_usuario where usuario = @usuario", conn)
        da.SelectCommand.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
        da.Fill(ds)


        dr = ds.Tables(0).Rows(0)
        FrmUsuario.TxtUsuario.Text = dr.Item("usuario").ToString
        FrmUsuario.TxtSenha.Text = dr.Item("senha").ToString
        FrmUsuario.TxtNome.Text = dr.Item("nome").ToString
        FrmUsuario.TxtCargo.Text = dr.Item("cargo").ToString
        FrmUsuario.TxtDocumento.Text = dr.Item("documento").ToString
        FrmUsuario.CmbAdm.Text = dr.Item("adm").ToString

        ' A NULL agua or inativo falls back to the same defaults limpar sets, Não and N.
        If Not IsDBNull(dr.Item("agua")) Then
            FrmUsuario.CmbAgua.Text = dr.Item("agua").ToString
        Else
            FrmUsuario.CmbAgua.Text = "Não"
        End If

        If Not IsDBNull(dr.Item("inativo")) Then
            FrmUsuario.CmbInativo.Text = dr.Item("inativo").ToString
        Else
            FrmUsuario.CmbInativo.Text = "N"
        End If

        ' A NULL signature blanks the picture. Otherwise the stored bytes are decoded back into an
        ' image and stretched to fit the box.
        If IsDBNull(dr.Item("assinatura")) Then
            FrmUsuario.PBAssinatura.Image = Nothing
        Else
            Dim mem As New MemoryStream(CType(dr.Item("assinatura"), Byte()))
            Dim img As Drawing.Image = Drawing.Image.FromStream(mem)
            FrmUsuario.PBAssinatura.SizeMode = PictureBoxSizeMode.StretchImage
            FrmUsuario.PBAssinatura.Image = img
        End If


    End Sub

    ''' <summary>
    ''' Resets the text fields and sets the two combos to their defaults. It leaves the signature
    ''' picture as it is, and Carregar sets that separately.
    ''' </summary>
    Public Sub limpar()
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
    ''' Binds active users to grid, treating a NULL inativo as active. An empty parametro lists all
    ''' of them. Otherwise parametro1 is converted to Boolean, so it must be True or False text.
    ''' True gives an exact usuario match and False a substring search on nome, so jo matches any
    ''' name containing jo.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim ds As New DataSet
            Dim da As SqlDataAdapter
            Dim sql As String

            
            If parametro = "" Then
                sql = "SELECT id,usuario,nome,cargo,documento,adm FROM tb_usuario where (inativo is null or inativo='N') ORDER BY usuario"
            Else
                If parametro1 Then
                    sql = "SELECT id,usuario,nome,cargo,documento,adm,inativo FROM tb_usuario WHERE usuario = @usuario and (inativo is null or inativo='N') ORDER BY usuario"
                Else
                    sql = "SELECT id,usuario,nome,cargo,documento,adm,inativo FROM tb_usuario WHERE nome LIKE @usuario and (inativo is null or inativo='N') ORDER BY usuario"
                End If
            End If


            Dim cmd As New SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If parametro <> "" Then
                    If parametro1 = True Then
                        cmd.Parameters.Add("usuario", SqlDbType.VarChar, 25).Value = parametro
                    Else
                        ' The wildcards are added around the value rather than written in the SQL,
                        ' so the search text itself stays a parameter.
                        cmd.Parameters.Add("usuario", SqlDbType.VarChar).Value = String.Concat("%", parametro, "%")
                    End If
                End If
                da = New SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch oledbEx As OleDb.OleDbException
                Throw New Exception("Erro BD : " + oledbEx.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs even after a query error. The grid then binds an empty DataSet, Tables(0)
                ' throws, and the outer Catch swallows it.
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            ' The widths assume the column order id, usuario, nome that every SELECT above starts
            ' with.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 100
            grid.Columns(2).Width = 250

        Catch ex As Exception
        End Try
    End Sub

End Class
