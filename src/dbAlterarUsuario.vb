' Loads one user's row from tb_usuario into the edit form and writes the form's values back under
' a check that the user name is not taken by another row. Carregar first clears the text boxes
' through limpar, then fills them and the signature picture box from the row matching the given
' name. Gravar counts other rows with the new name, sets the UPDATE text only when that count is
' zero, and takes the signature from the form's picture box as JPEG bytes. Both use the shared
' connection conn, opening it when closed and closing it after each command.
Imports System.Data.SqlClient
Imports System.IO

Public Class dbAlterarUsuario

    Sub Carregar(ByVal usuario As String)

        limpar()

        Dim Dataset As New DataSet
        'as colunas escolhidas serao carregadas no objeto data_solic
        Dim data_solic As New SqlDataAdapter("Select * from tb_usuario where usuario = @usuario", conn)
        data_solic.SelectCommand.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
        data_solic.Fill(Dataset)

        ' Rows(0) assumes the name matched at least one row; with no match this throws after
        ' limpar has already emptied the boxes, and with several matches only the first is shown.
        Dim lin As DataRow = Dataset.Tables(0).Rows(0)

        FrmAlterarUsuario.txt_Usuario.Text         = lin.Item("usuario").ToString
        FrmAlterarUsuario.txt_Senha.Text           = lin.Item("senha").ToString
        FrmAlterarUsuario.txt_Nome.Text            = lin.Item("nome").ToString
        FrmAlterarUsuario.txt_Cargo.Text           = lin.Item("cargo").ToString
        FrmAlterarUsuario.txt_Documento.Text       = lin.Item("documento").ToString

        ' A NULL signature clears the picture box; otherwise the stored bytes are decoded into a
        ' bitmap through a memory stream.
        If IsDBNull(lin.Item("assinatura")) Then
            FrmAlterarUsuario.PBAssinatura.Image = Nothing
        Else
            Dim foto As Bitmap
            Dim memoria_foto As New MemoryStream(CType(lin.Item("assinatura"), Byte()))
            foto = Bitmap.FromStream(memoria_foto)

            FrmAlterarUsuario.PBAssinatura.SizeMode        = PictureBoxSizeMode.StretchImage
            FrmAlterarUsuario.PBAssinatura.Image           = foto
        End If

    End Sub

    Sub Gravar(ByVal id As Integer, ByVal usuario As String, ByVal senha As String, ByVal nome As String, ByVal cargo As String, ByVal documento As String)

        Dim cmd As New SqlCommand("", conn)

        Dim i As Integer

        'SE O USUÁRIO FOR DIFERENTE DO USUÁRIO ANTIGO
        'VERIFICA SE EXISTE ALGUNS USUÁRIO IGUAL
        cmd.CommandText = "Select count(*) from tb_usuario WHERE usuario = @usuario_novo and id <> @id"
        ' Passing id leaves the edited row out of the count, so keeping the row's own name gives
        ' 0, while another row already holding the name gives 1 or more.
        cmd.Parameters.AddWithValue("@id", id)
        cmd.Parameters.AddWithValue("@usuario_novo", usuario)
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        i = cmd.ExecuteScalar
        conn.Close()

        ' The same command object is reused, so the UPDATE keeps @id from the count query and
        ' gains the parameters added below.
        If i = 0 Then
            'ATUALIZA O USUÁRIO
            cmd.CommandText = "UPDATE tb_usuario " & _
                                "SET usuario = @usuario," & _
                                "senha = @senha," & _
                                "nome = @nome," & _
                                "cargo = @cargo," & _
                                "documento = @documento," & _
                                "assinatura = @assinatura " & _
                                "WHERE id = @id"
        End If

        cmd.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
        cmd.Parameters.Add("@senha", SqlDbType.VarChar, 25).Value = senha
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
        cmd.Parameters.Add("@cargo", SqlDbType.VarChar, 150).Value = cargo
        cmd.Parameters.Add("@documento", SqlDbType.VarChar, 150).Value = documento

        Try
            With FrmAlterarUsuario
                If IsNothing(.PBAssinatura.Image) Then
                    cmd.Parameters.Add("@assinatura", SqlDbType.Image).Value = DBNull.Value
                Else
                    Dim memo As New MemoryStream()

                    Dim barray() As Byte = Nothing

                    ' Whatever the loaded format, the image is saved as JPEG, so the stored bytes
                    ' can differ from the bytes Carregar read.
                    .PBAssinatura.Image.Save(memo, Imaging.ImageFormat.Jpeg)
                    barray = memo.ToArray
                    memo = Nothing
                    cmd.Parameters.Add("@assinatura", SqlDbType.Image).Value = barray
                End If
            End With
        Catch ex As Exception
        End Try

        ' The connection was closed right after the count, so it has to be reopened before the
        ' second execution.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Only the five text boxes are reset; the signature picture box keeps its image until Carregar
    ''' sets it.
    ''' </summary>
    Sub limpar()

        FrmAlterarUsuario.txt_Usuario.Text         = ""
        FrmAlterarUsuario.txt_Senha.Text           = ""
        FrmAlterarUsuario.txt_Nome.Text            = ""
        FrmAlterarUsuario.txt_Cargo.Text           = ""
        FrmAlterarUsuario.txt_Documento.Text       = ""

    End Sub

End Class
