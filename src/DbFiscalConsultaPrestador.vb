Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Holds the provider lookup grid loader and a PDF viewer. caminhoArquivoPDF is set by CarregarPDF
''' and read by AbrirArquivoPDF, so a file must be written before it can be opened.
''' </summary>
Public Class DbFiscalConsultaPrestador
    Private caminhoArquivoPDF As String = ""

    ''' <summary>
    ''' Fills the grid with every fiscal registration flagged for electronic invoices, sorted by
    ''' company name, then captions and locks its four columns. An error after the query is caught
    ''' by the outer Catch and ends the method without any message.
    ''' </summary>
    Sub AlimentaGrid(grid As DevExpress.XtraGrid.GridControl, grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim DS As New DataSet
            Dim sql As String = ""

            'Passando o script de consulta para a variável SQL

            sql = "SELECT " &
                "dbo.tb_cadastro_fiscal.cadastro," &
                "dbo.tb_cadastro_fiscal.cpfcnpj, " &
                "dbo.tb_cadastro_fiscal.razaosocial, " &
                "dbo.tb_contribuinte.nome " &
                "FROM " &
                "dbo.tb_cadastro_fiscal " &
                "INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo " &
                "where notaeletronica='Sim' " &
                "order by razaosocial"

            'Executando declaração

            Dim cmd As New SqlCommand(sql, conn)

            'Executando consulta

            Try

                ' Opens the shared connection only when it is closed. The Finally below closes it
                ' in every case, even if it was already open before the call.
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlDataAdapter(cmd)
                DS.EnforceConstraints = False
                da.Fill(DS)
            Catch ex As OleDb.OleDbException

                'Retorna uma exceção caso a execução da consulta não seja concluída

                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()

                'Liberando memória de conexao

                cmd.Dispose()
            End Try

            ' DataTable.ToString returns the table name, which Fill sets to "Table" for the first
            ' result set, so the grid binds to that table.
            grid.DataSource = DS
            grid.DataMember = DS.Tables(0).ToString

            'Preenchendo o grid com o resultado da consulta

            grid.DataSource = DS
            grid.DataMember = DS.Tables(0).ToString


            'preenchimento do grid

            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = True

            ' Column indexes follow the SELECT order: cadastro, cpfcnpj, razaosocial, nome.
            ' Reordering the query shifts these captions and widths onto the wrong columns.
            grid1.Columns.Item(0).Caption = "Cadastro"
            grid1.Columns.Item(0).Width = 50
            grid1.Columns.Item(0).Visible = True
            grid1.Columns.Item(0).OptionsColumn.AllowEdit = False

            grid1.Columns.Item(1).Caption = "CPF\CNPJ"
            grid1.Columns.Item(1).Width = 80
            grid1.Columns.Item(1).Visible = True
            grid1.Columns.Item(1).OptionsColumn.AllowEdit = False

            grid1.Columns.Item(2).Caption = "Nome\RazSoc."
            grid1.Columns.Item(2).Width = 120
            grid1.Columns.Item(2).Visible = True
            grid1.Columns.Item(2).OptionsColumn.AllowEdit = False

            grid1.Columns.Item(3).Caption = "Nome"
            grid1.Columns.Item(3).Width = 120
            grid1.Columns.Item(3).Visible = True
            grid1.Columns.Item(3).OptionsColumn.AllowEdit = False

            ' Puts keyboard focus on the grid at the given row handle and the second visible
            ' column, then opens its editor so the user can type straight away.
            grid1.Focus()
            grid1.FocusedRowHandle = -2147483646
            grid1.FocusedColumn = grid1.VisibleColumns(1)
            grid1.ShowEditor()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the stored PDF that matches cadastro, sistema and nome on the PDF connection and
    ''' passes its bytes to CarregarPDF. When no row matches, Rows(0) throws and the user sees the
    ''' "Erro:" message box.
    ''' </summary>
    Public Sub Carregar(ByVal cadastro As Double, ByVal id As Integer, ByVal sistema As Integer, ByVal nome As String)
        Try
            Dim dsPdf As New DataSet
            Dim daPDF As New SqlDataAdapter("Select * from pdf where cadastro = @cadastro and sistema = @sistema and nome = @nome", connPDF)

            daPDF.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            daPDF.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
            daPDF.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daPDF.Fill(dsPdf)

            Dim dtRow As DataRow = dsPdf.Tables(0).Rows(0)

            CarregarPDF(dtRow.Item("pdf"), nome)
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the bytes to the user's temp folder as nome plus ".pdf" and replaces any earlier file
    ''' of that name. For nome "57" the path is the temp path followed by "57.pdf".
    ''' </summary>
    Public Sub CarregarPDF(ByVal arquivoPDF() As Byte, nome As String)
        caminhoArquivoPDF = ""

        caminhoArquivoPDF = Path.GetTempPath & nome & ".pdf"

        File.WriteAllBytes(caminhoArquivoPDF, arquivoPDF)
        Dim del As Action(Of String) = AddressOf AbrirArquivoPDF

        del.BeginInvoke(caminhoArquivoPDF, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Process.Start on a file path opens it with the program Windows associates with its
    ''' extension.
    ''' </summary>
    Public Sub AbrirArquivoPDF()
        System.Diagnostics.Process.Start(caminhoArquivoPDF)
    End Sub

End Class
