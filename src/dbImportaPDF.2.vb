' Stores PDF files as binary rows in the pdf table through connPDF. Each row is identified by
' sistema, cadastro and nome. Gravar reads a file from disk and inserts its bytes, and Alterar
' renames a row. Carregar fetches the bytes, and CarregarPDF writes them to the temp folder and
' opens them in the background. The field caminhoArquivoPDF carries that temp path from
' CarregarPDF to AbrirArquivoPDF. Results are reported with MsgBox, and a successful insert or
' rename clears the FrmImporta_PDF fields.
Imports System.Data.SqlClient
Imports System.IO
Public Class dbImportaPDF

    ''' <summary>
    ''' Holds the path of the last temp file written, which AbrirArquivoPDF reads when it runs.
    ''' </summary>
    Dim caminhoArquivoPDF As String = ""

    ''' <summary>
    ''' Probes conn by opening and closing it. Returns an empty string on success and "Erro" on
    ''' failure.
    ''' </summary>
    Public Function Conexao()
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function


    Public Sub limpar()
        FrmImporta_PDF.txtCaminho.Text = ""
        FrmImporta_PDF.txtNome.Text = ""
        FrmImporta_PDF.txtNomeAnterior.Text = ""
    End Sub


    Public Sub Gravar(ByVal caminho As String, ByVal sistema As Integer, ByVal cadastro As Double, ByVal nome As String)
        Try
            connPDF.Open()
            Using comando As New SqlCommand("INSERT INTO pdf(sistema,cadastro,pdf,nome) VALUES (@sistema,@cadastro,@pdf,@nome)", connPDF)
                Try
                    ' The whole file is read into memory before any other parameter is added. If
                    ' the read fails, the connection is closed and the insert is skipped.
                    comando.Parameters.Add(New SqlParameter("@PDF", SqlDbType.VarBinary)).Value = File.ReadAllBytes(caminho)
                Catch ex As Exception
                    MsgBox("Caminho inválido! " + ex.Message, vbCritical)
                    connPDF.Close()
                    Exit Sub
                End Try
                comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                ' cadastro arrives as a Double and is sent as a BigInt.
                comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                comando.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
                comando.ExecuteNonQuery()
                ' The connection is closed before the success message is shown, so it is not held
                ' open while the dialog waits.
                connPDF.Close()
                MsgBox("Importado com sucesso!", MsgBoxStyle.Information)
                limpar()
            End Using
        Catch ex As Exception
            connPDF.Close()
            MsgBox("Erro ao importar:" + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Renames only the row whose current name equals nome_anterior within the same sistema and
    ''' cadastro. If no row matches, zero rows change and the success message still appears.
    ''' </summary>
    Public Sub Alterar(ByVal nome As String, ByVal nome_anterior As String, ByVal sistema As Integer, ByVal cadastro As Double)
        Try
            connPDF.Open()
            Using comando As New SqlCommand("UPDATE pdf SET nome = @nome WHERE sistema = @sistema AND cadastro = @cadastro AND nome = @nome_anterior", connPDF)
                comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                comando.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
                comando.Parameters.Add("@nome_anterior", SqlDbType.VarChar).Value = nome_anterior
                comando.ExecuteNonQuery()
                connPDF.Close()
                MsgBox("Registro alterado com sucesso!", MsgBoxStyle.Information)
                limpar()
            End Using
        Catch ex As Exception
            connPDF.Close()
            MsgBox("Erro ao alterar o registro:" + ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Finds the single row for this key and hands its bytes to CarregarPDF. If no row matches,
    ''' Rows(0) throws and the error is shown in a message box.
    ''' </summary>
    Public Sub Carregar(ByVal cadastro As Long, ByVal nome As String, ByVal sistema As Integer)
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from pdf where cadastro = @cadastro and sistema = @sistema and nome = @nome", connPDF)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.Fill(ds)
            Dim reg As DataRow
            reg = ds.Tables(0).Rows(0)
            CarregarPDF(reg("pdf"), nome)
        Catch ex As Exception
            MsgBox("Erro: " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The temp path is the temp folder plus nome plus ".pdf". For nome "contrato" that gives
    ''' contrato.pdf in the temp folder, and an older file with that name is overwritten. The
    ''' delegate's string argument is ignored by AbrirArquivoPDF, which reads the field instead.
    ''' BeginInvoke runs it on a thread-pool thread.
    ''' </summary>
    Public Sub CarregarPDF(ByVal arquivoPDF As Byte(), ByVal nome As String)
        caminhoArquivoPDF = ""
        caminhoArquivoPDF = System.IO.Path.GetTempPath + nome + ".pdf"
        File.WriteAllBytes(caminhoArquivoPDF, arquivoPDF)
        Dim a1 As New Action(Of String)(AddressOf AbrirArquivoPDF)
        a1.BeginInvoke(caminhoArquivoPDF, Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Starting a process on a file path opens it with the program associated with .pdf files.
    ''' </summary>
    Public Sub AbrirArquivoPDF()
        Process.Start(caminhoArquivoPDF)
    End Sub

    ''' <summary>
    ''' Lists the rows for one cadastro and sistema. Columns are indexed by select order: sistema,
    ''' cadastro, nome, pdf. With an empty cadastro no query text is set, so the fill fails and its
    ''' message is shown. The grid setup is then skipped by the outer handler, which stays silent.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal cadastro As String, ByVal sistema As Integer)
        Try
            Dim Sql As String
            Dim Ds As New DataSet
            If cadastro <> "" Then
                Sql = "select sistema,cadastro,nome,pdf from pdf " _
                    & "where cadastro = @cadastro and sistema = " & sistema & " order by sistema"
            End If
            Dim Cmd As New SqlClient.SqlCommand(Sql, connPDF)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Cmd.Parameters.Add("cadastro", SqlDbType.VarChar).Value = cadastro
                Dim Da As New SqlClient.SqlDataAdapter(Cmd)
                ' Turning off constraint checks lets the fill succeed even when the loaded rows
                ' would break a constraint.
                Ds.EnforceConstraints = False
                Da.Fill(Ds)

            Catch e As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & e.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                Cmd.Dispose()
            End Try

            ' Binds the grid to the first table filled. The sistema and pdf columns are hidden,
            ' and cadastro and nome get labels.
            grid.DataSource = Ds
            grid.DataMember = Ds.Tables(0).ToString
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 70
            grid.Columns(2).Width = 500


            grid.Columns(3).Visible = False
            grid.Columns(0).Visible = False
            grid.Columns(1).HeaderText = "Cadastro"
            grid.Columns(2).HeaderText = "Observação Adicional"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows matching all three values, and success is reported even when none matched. On
    ''' failure, ex.Message becomes the title of the error box.
    ''' </summary>
    Public Sub deletaRegistro(ByVal cadastro As Integer, ByVal nome As String, ByVal sistema As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", connPDF)
            cmd.CommandText = "delete from pdf WHERE sistema = " & sistema & " and nome = @nome" _
                & " and cadastro = " & cadastro
            cmd.Parameters.AddWithValue("@nome", If(nome, ""))
            cmd.Connection = connPDF
            If connPDF.State = ConnectionState.Closed Then connPDF.Open()
            cmd.ExecuteNonQuery()
            connPDF.Close()
            MsgBox("Deletado com sucesso!", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Não foi possível deletar!", MsgBoxStyle.Critical, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows already use this name for the same sistema and cadastro. On error it
    ''' returns an empty string instead of a number.
    ''' </summary>
    Public Function VerificaNome(ByVal cadastro As Integer, ByVal nome As String, ByVal sistema As Integer)
        Try
            Dim count As Integer = 0
            Dim cmd As New SqlClient.SqlCommand("", connPDF)
            cmd.CommandText = "select count(nome) from pdf WHERE sistema = " & sistema & " and cadastro = " & cadastro _
                & " and nome = @nome"
            cmd.Parameters.AddWithValue("@nome", If(nome, ""))
            cmd.Connection = connPDF
            If connPDF.State = ConnectionState.Closed Then connPDF.Open()
            count = cmd.ExecuteScalar
            connPDF.Close()
            Return count
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
