Imports System.Data.SqlClient
Imports System.IO
''' <summary>
''' Stores, renames, lists, opens and deletes PDF files in the pdf table, where each row is picked
''' out by the trio sistema, cadastro and nome. Gravar reads a file from disk into a VarBinary
''' parameter and inserts it, and Alterar changes nome by matching the old one. Carregar fetches the
''' bytes, and CarregarPDF writes them to the temp folder and leaves the path in caminhoArquivoPDF
''' for AbrirArquivoPDF. AlimentaGrid binds one cadastro's rows to a DataGridView, and VerificaNome
''' counts rows already using a name. Each command method opens connPDF and closes it after its
''' command, and a successful insert or rename clears FrmImporta_PDF through limpar.
''' </summary>
Public Class dbImportaPDF
    ''' <summary>
    ''' Set by CarregarPDF and read by AbrirArquivoPDF, which takes no argument and opens whatever
    ''' path was stored last.
    ''' </summary>
    Private caminhoArquivoPDF As String = ""
    ''' <summary>
    ''' Tests the shared conn by opening and closing it. It returns an empty string when that works
    ''' and "Erro" when any exception is raised, so the result is text rather than a Boolean.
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
    ''' <summary>
    ''' Clears the path, name and previous-name boxes on the FrmImporta_PDF default instance; Gravar
    ''' and Alterar call it after their command succeeds.
    ''' </summary>
    Sub limpar()
        FrmImporta_PDF.txtCaminho.Text = ""
        FrmImporta_PDF.txtNome.Text = ""
        FrmImporta_PDF.txtNomeAnterior.Text = ""
    End Sub
    Sub Gravar(ByVal caminho As String, ByVal sistema As Integer, ByVal cadastro As Double, ByVal nome As String)
        Try
            connPDF.Open()
            Using command As SqlCommand = New SqlCommand("INSERT INTO pdf(sistema,cadastro,pdf,nome) VALUES (@sistema,@cadastro,@pdf,@nome)", connPDF)
                ' Convertendo o arquivo para binário
                Try
                    ' The file is read before the other parameters are added, so a missing or
                    ' unreadable path stops the import before anything is sent. The whole file is
                    ' held in memory as one byte array.
                    command.Parameters.Add(New SqlParameter("@PDF", SqlDbType.VarBinary)).Value = File.ReadAllBytes(caminho)
                Catch ex As Exception
                    MsgBox("Caminho inválido! " + ex.Message, vbCritical)
                    ' Exit Sub leaves before the Close further down, so the connection is closed
                    ' here by hand; the Using block still disposes the command.
                    connPDF.Close()
                    Exit Sub
                End Try
                command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                command.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
                command.ExecuteNonQuery()
                connPDF.Close()
                MsgBox("Importado com sucesso!", vbInformation)
                limpar()
            End Using
        Catch ex As Exception
            connPDF.Close()
            MsgBox("Erro ao importar:" & ex.Message)
        End Try
    End Sub
    Sub Alterar(ByVal nome As String, ByVal nome_anterior As String, ByVal sistema As Integer, ByVal cadastro As Double)
        Try
            connPDF.Open()
            ' The row is found by sistema, cadastro and the old name together, so nome acts as
            ' part of the key. When no row matches, zero rows change and no exception is raised.
            Using command As SqlCommand = New SqlCommand("UPDATE pdf SET nome = @nome WHERE sistema = @sistema AND cadastro = @cadastro AND nome = @nome_anterior", connPDF)
                command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                command.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
                command.Parameters.Add("@nome_anterior", SqlDbType.VarChar).Value = nome_anterior
                command.ExecuteNonQuery()
                connPDF.Close()
                MsgBox("Registro alterado com sucesso!", vbInformation)
                limpar()
            End Using
        Catch ex As Exception
            connPDF.Close()
            MsgBox("Erro ao alterar o registro:" & ex.Message)
        End Try
    End Sub
    Sub Carregar(ByVal cadastro As Int64, ByVal nome As String, ByVal sistema As Integer)
        Dim dsDados As New DataSet, daDados As SqlDataAdapter
        Try
            ' Matches on the same trio that Alterar and deletaRegistro use, and only the first
            ' returned row is used.
            daDados = New SqlDataAdapter("Select * from pdf where cadastro = @cadastro and sistema = @sistema and nome = @nome", connPDF)
            With daDados.SelectCommand.Parameters
                .Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                .Add("@nome", SqlDbType.VarChar).Value = nome
                .Add("@sistema", SqlDbType.Int).Value = sistema
            End With
            daDados.Fill(dsDados)
            ' An empty result makes Rows(0) throw, and the Catch below turns that into an "Erro: "
            ' message instead of opening a file.
            Dim drTemp As DataRow : drTemp = dsDados.Tables(0).Rows(0)
            CarregarPDF(drTemp("pdf"), nome)
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub
    Sub CarregarPDF(ByVal arquivoPDF() As Byte, ByVal nome As String)
        caminhoArquivoPDF = ""
        ' The file goes to the user's temp folder, named after nome. Two documents with the same
        ' nome therefore share one path, and opening the second overwrites the first file's bytes.
        caminhoArquivoPDF = System.IO.Path.GetTempPath() & nome & ".pdf"
        System.IO.File.WriteAllBytes(caminhoArquivoPDF, arquivoPDF)
        Dim _del As New System.Action(Of String)(AddressOf AbrirArquivoPDF)
        _del.BeginInvoke(caminhoArquivoPDF, Nothing, Nothing)
    End Sub
    Sub AbrirArquivoPDF()
        ' Process.Start with a file path opens the file in the program Windows associates with
        ' .pdf.
        System.Diagnostics.Process.Start(caminhoArquivoPDF)
    End Sub
    ''' <summary>
    ''' Binds the pdf rows of one cadastro and sistema to grid. The columns come back in the order
    ''' sistema, cadastro, nome, pdf, and the index-based formatting below relies on that order.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal cadastro As String, ByVal sistema As Integer)
        Dim sSql As String
        Try
            Dim dsDados As New DataSet
            If cadastro <> "" Then
                sSql = "select sistema,cadastro,nome,pdf from pdf where cadastro = @cadastro and sistema = @sistema order by sistema"
            End If
            Dim sqlComm As New SqlCommand(sSql, connPDF)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                sqlComm.Parameters.Add("@cadastro", SqlDbType.VarChar).Value = cadastro
                sqlComm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                Dim daDados As New SqlDataAdapter(sqlComm)
                dsDados.EnforceConstraints = False
                daDados.Fill(dsDados)
            Catch ePE As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ePE.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                sqlComm.Dispose()
            End Try
            grid.DataSource = dsDados
            ' DataMember is set to the first table's name so the grid shows that table out of the
            ' DataSet.
            grid.DataMember = dsDados.Tables(0).ToString
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 70
            grid.Columns(2).Width = 500
            ' Column 3 holds the PDF bytes and column 0 holds sistema. Both are hidden, leaving
            ' cadastro and the name (headed "Observação Adicional") visible.
            grid.Columns(3).Visible = False
            grid.Columns(0).Visible = False
            grid.Columns(1).HeaderText = "Cadastro"
            grid.Columns(2).HeaderText = "Observação Adicional"
        Catch ex As Exception
        End Try
    End Sub
    Sub deletaRegistro(ByVal cadastro As Integer, ByVal nome As String, ByVal sistema As Integer)
        Try
            Dim sqlComm As New SqlCommand("", ConnPDF)
            ' sistema and cadastro are Integers joined into the command text, while nome goes in
            ' as a parameter. A Nothing name is sent as an empty string.
            sqlComm.CommandText = "delete from pdf WHERE sistema = " & sistema & " and nome = @nome and cadastro = " & cadastro
            sqlComm.Parameters.Add("@nome", SqlDbType.VarChar).Value = If(nome, "")
            sqlComm.Connection = ConnPDF
            If connPDF.State = ConnectionState.Closed Then ConnPDF.Open()
            sqlComm.ExecuteNonQuery()
            connPDF.Close()
            MsgBox("Deletado com sucesso!", vbInformation)
        Catch ex As Exception
            ' The third MsgBox argument is the title, so the exception message shows in the title
            ' bar and the body always reads "Não foi possível deletar!".
            MsgBox("Não foi possível deletar!", vbCritical, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Counts pdf rows with this exact name for the given cadastro and sistema, so 0 means the name
    ''' is free. Because the function is untyped, an error returns an empty string rather than a
    ''' number.
    ''' </summary>
    Function VerificaNome(ByVal cadastro As Integer, ByVal nome As String, ByVal sistema As Integer)
        Try
            Dim total As Integer = 0
            Dim sqlComm As New SqlCommand("", ConnPDF)
            sqlComm.CommandText = "select count(nome) from pdf WHERE sistema = " & sistema & " and cadastro = " & cadastro & " and nome = @nome"
            sqlComm.Parameters.Add("@nome", SqlDbType.VarChar).Value = If(nome, "")
            sqlComm.Connection = ConnPDF
            If connPDF.State = ConnectionState.Closed Then ConnPDF.Open()
            total = sqlComm.ExecuteScalar
            connPDF.Close()
            Return total
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
