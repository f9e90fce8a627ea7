' Lists the fiscal registrations that have electronic invoicing set to 'Sim' in a DevExpress grid,
' and opens PDFs stored in the pdf table. AlimentaGrid queries through conn, then captions the
' columns and focuses the grid. Carregar reads one PDF through connPDF and passes its bytes to
' CarregarPDF, which writes a temp file, stores its path in caminhoArquivoPDF and starts
' AbrirArquivoPDF on another thread to open it.
Imports System.Data.SqlClient

Public Class DbFiscalConsultaPrestador

    ''' <summary>
    ''' Path of the last PDF written by CarregarPDF. AbrirArquivoPDF reads this field, not an
    ''' argument, so it opens whatever path is stored at the moment it runs.
    ''' </summary>
    Dim caminhoArquivoPDF As String = ""

    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)

        Try
            Dim Ds As New DataSet
            Dim Sql As String = ""

            ' The order of columns in this SELECT fixes the grid indices 0 to 3 used below.
            Sql = "SELECT dbo.tb_cadastro_fiscal.cadastro,dbo.tb_cadastro_fiscal.cpfcnpj, dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_contribuinte.nome FROM dbo.tb_cadastro_fiscal INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo where notaeletronica='Sim' order by razaosocial"
            Dim da As New System.Data.SqlClient.SqlCommand(Sql, conn)

            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim dAdapter As SqlDataAdapter = New SqlDataAdapter(da)

                Ds.EnforceConstraints = False
                dAdapter.Fill(Ds)

            Catch ex As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch err As Exception
                ' Errors are only shown and the method goes on. If Fill never ran, Ds has no
                ' table, so Tables(0) throws and the outer Catch ends the method quietly.
                MsgBox(err.Message)
            Finally
                conn.Close()
                da.Dispose()
            End Try

            grid.DataSource = Ds
            grid.DataMember = Ds.Tables(0).ToString

            grid.DataSource = Ds
            grid.DataMember = Ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = True

            grid1.Columns(0).Caption = "Cadastro"
            grid1.Columns(0).Width = 50
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "CPF\CNPJ"
            grid1.Columns(1).Width = 80
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Nome\RazSoc."
            grid1.Columns(2).Width = 120
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Nome"
            grid1.Columns(3).Width = 120
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Focus()
            ' Focus moves to the auto-filter row on the second visible column (CPF/CNPJ) and its
            ' editor opens, so the user can type a filter at once.
            grid1.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
            grid1.FocusedColumn = grid1.VisibleColumns(1)
            grid1.ShowEditor()

        Catch err As Exception
        End Try

    End Sub

    Public Sub Carregar(ByVal cadastro As Double, ByVal id As Integer, ByVal sistema As Integer, ByVal nome As String)
        Try
            Dim Ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from pdf where cadastro = @cadastro and sistema = @sistema and nome = @nome", connPDF)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.Fill(Ds)
            ' Rows(0) throws when no row matches all three keys, and the Catch shows that as a
            ' message. Only the first match is used.
            Dim row As DataRow = Ds.Tables(0).Rows(0)
            CarregarPDF(CType(row("pdf"), Byte()), nome)
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub

    Public Sub CarregarPDF(ByVal arquivoPDF As Byte(), ByVal nome As String)
        Dim caminho As Object = ""
        ' Example: nome "123" gives 123.pdf in the temp folder. WriteAllBytes overwrites any file
        ' already there.
        caminho = System.IO.Path.GetTempPath() & nome & ".pdf"
        caminhoArquivoPDF = CStr(caminho)

        System.IO.File.WriteAllBytes(caminho, arquivoPDF)
        Dim asyncExec As New Action(Of String)(AddressOf AbrirArquivoPDF)
        ' Relaxed delegate conversion lets the parameterless AbrirArquivoPDF serve as an Action(Of
        ' String), so the argument is ignored. BeginInvoke runs it on a worker thread.
        asyncExec.BeginInvoke(caminho, Nothing, Nothing)
    End Sub

    Public Sub AbrirArquivoPDF()
        System.Diagnostics.Process.Start(caminhoArquivoPDF)
    End Sub
End Class
