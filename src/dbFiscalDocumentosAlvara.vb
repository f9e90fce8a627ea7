Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Data access for the licence documents of one registration. ALIMENTA_GRID lists active documents.
''' Gravar inserts a document and, through fIdentity and GravarPDF, stores its PDF under the new
''' row's id. DeletaRegistro soft-deletes a document and Carregar reads a PDF back. Form fields are
''' read and cleared on the default FrmFiscalDocumentosAlvara instance.
''' </summary>
Public Class dbFiscalDocumentosAlvara
    Private caminhoArquivoPDF As String = ""
    ''' <summary>
    ''' Rebuilds the document grid for one cadastro. The data source and columns are cleared first,
    ''' so the columns are regenerated from this query and not kept from an earlier binding.
    ''' </summary>
    Public Sub ALIMENTA_GRID(consultaGridControl As DevExpress.XtraGrid.GridControl, consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, cadastro As Double)
        Try
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()

            Dim strQuery As String = "SELECT dbo.tb_fiscal_documentos_alvara.id,dbo.tb_fiscal_documentos_alvara.cadastro, dbo.tb_fiscal_documentos_alvara.codigo_tipodocumento, dbo.tb_fiscal_tipodocumento.descricao, " _
                & "dbo.tb_fiscal_documentos_alvara.validade, dbo.tb_fiscal_documentos_alvara.observacao, dbo.tb_fiscal_documentos_alvara.pdf " _
                & "FROM dbo.tb_fiscal_documentos_alvara " _
                & "INNER JOIN dbo.tb_fiscal_tipodocumento ON dbo.tb_fiscal_documentos_alvara.codigo_tipodocumento = dbo.tb_fiscal_tipodocumento.codigo"



            ' Rows with data_exclusao set were soft-deleted by DeletaRegistro, and this filter
            ' leaves them out.
            strQuery = strQuery & " where dbo.tb_fiscal_documentos_alvara.cadastro = @cadastro and tb_fiscal_documentos_alvara.data_exclusao is null"


            Dim da As New SqlDataAdapter(strQuery, conn)

            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            Dim ds As New DataSet
            ' Fill opens and closes the connection itself when it is closed, which is why no Open
            ' call comes before it.
            da.Fill(ds)

            consultaGridControl.DataSource = ds
            consultaGridControl.DataMember = ds.Tables(0).ToString()

            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = True

            ' c walks the columns in SELECT order: id, cadastro, codigo_tipodocumento, descricao,
            ' validade, observacao, pdf. Adding or moving a selected column means changing these
            ' blocks to match.
            Dim c As Integer = -1

            c = c + 1
            ' The id column is hidden but stays in the bound data, so the selected row's id can
            ' still be read for deleting the document or naming its PDF.
            consultaGridView.Columns.Item(c).Visible = False
            consultaGridView.Columns.Item(c).Caption = "id"
            consultaGridView.Columns.Item(c).Width = 5
            consultaGridView.Columns.Item(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(c).OptionsColumn.AllowMove = False

            c = c + 1
            consultaGridView.Columns.Item(c).Visible = True
            consultaGridView.Columns.Item(c).Caption = "Cadastro"
            consultaGridView.Columns.Item(c).Width = 50
            consultaGridView.Columns.Item(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(c).OptionsColumn.AllowMove = False

            c = c + 1
            consultaGridView.Columns.Item(c).Visible = True
            consultaGridView.Columns.Item(c).Caption = "Cód"
            consultaGridView.Columns.Item(c).Width = 15
            consultaGridView.Columns.Item(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(c).OptionsColumn.AllowMove = False

            c = c + 1
            consultaGridView.Columns.Item(c).Visible = True
            consultaGridView.Columns.Item(c).Caption = "Documento"
            consultaGridView.Columns.Item(c).Width = 100
            consultaGridView.Columns.Item(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(c).OptionsColumn.AllowMove = False

            c = c + 1
            consultaGridView.Columns.Item(c).Visible = True
            consultaGridView.Columns.Item(c).Caption = "Validade"
            consultaGridView.Columns.Item(c).Width = 60
            consultaGridView.Columns.Item(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(c).OptionsColumn.AllowMove = False

            c = c + 1
            consultaGridView.Columns.Item(c).Visible = True
            consultaGridView.Columns.Item(c).Caption = "Obs."
            consultaGridView.Columns.Item(c).Width = 60
            consultaGridView.Columns.Item(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(c).OptionsColumn.AllowMove = False

            c = c + 1
            consultaGridView.Columns.Item(c).Visible = True
            ' This column shows the "S" or "N" flag written by Gravar, not the file itself.
            consultaGridView.Columns.Item(c).Caption = "PDF"
            consultaGridView.Columns.Item(c).Width = 15
            consultaGridView.Columns.Item(c).OptionsColumn.AllowEdit = False
            consultaGridView.Columns.Item(c).OptionsColumn.AllowMove = False

        Catch ex As Exception
            MsgBox("Não foi possível realizar a consulta.", vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the document types required by the CNAE codes linked to the registration into the
    ''' form's type combo, with codigo_tipodocumento as the value. GROUP BY keeps one row per type
    ''' when several CNAEs require the same document. Errors leave the combo unchanged and show no
    ''' message.
    ''' </summary>
    Sub AlimentaTipoDocumento(cadastro As Double)
        Try
            Dim daTipoD As New SqlDataAdapter("SELECT dbo.tb_cadastro_fiscal_cnae.cadastro, dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento, dbo.tb_fiscal_tipodocumento.descricao " _
                                              & "FROM dbo.tb_cadastro_fiscal_cnae INNER JOIN dbo.tb_cnae_fiscal_documentos ON dbo.tb_cadastro_fiscal_cnae.cnae = dbo.tb_cnae_fiscal_documentos.cnae INNER JOIN dbo.tb_fiscal_tipodocumento ON dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento = dbo.tb_fiscal_tipodocumento.codigo " _
                                              & " where cadastro = @cadastro GROUP BY dbo.tb_cadastro_fiscal_cnae.cadastro, dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento, dbo.tb_fiscal_tipodocumento.descricao", conn)
            daTipoD.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Dim dsTipoD As New DataSet
            daTipoD.Fill(dsTipoD)


            FrmFiscalDocumentosAlvara.CmbTipoDocumento.DataSource = dsTipoD.Tables(0).DefaultView
            FrmFiscalDocumentosAlvara.CmbTipoDocumento.DisplayMember = "descricao"
            FrmFiscalDocumentosAlvara.CmbTipoDocumento.ValueMember = "codigo_tipodocumento"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets the whole form for a new registration and puts the exercise back to WkExercicio.
    ''' </summary>
    Sub limpar()
        FrmFiscalDocumentosAlvara.TxtCadastro.Text = ""
        FrmFiscalDocumentosAlvara.TxtExercício.Text = WkExercicio
        FrmFiscalDocumentosAlvara.TxtRazaoSocial.Text = ""
        FrmFiscalDocumentosAlvara.TxtValidade.Text = ""
        FrmFiscalDocumentosAlvara.TxtObservacao.Text = ""
        FrmFiscalDocumentosAlvara.TxtCaminhoPDF.Text = ""
    End Sub

    ''' <summary>
    ''' Clears only the document fields and keeps the registration, so another document can be
    ''' entered for the same cadastro.
    ''' </summary>
    Sub limpar1()
        FrmFiscalDocumentosAlvara.TxtValidade.Text = ""
        FrmFiscalDocumentosAlvara.TxtObservacao.Text = ""
        FrmFiscalDocumentosAlvara.TxtCaminhoPDF.Text = ""
    End Sub

    ''' <summary>
    ''' Returns the razaosocial of the registration, or "0" when ExecuteScalar finds no row. In VB a
    ''' string compared with Nothing is also equal when it is empty, so an empty name returns "0" as
    ''' well.
    ''' </summary>
    Function BuscaCadastroFiscal(cadastro As Double)
        Dim cmdConsultaCadastro As New SqlCommand("", conn)
        Dim razaosocial As String
        cmdConsultaCadastro.CommandText = "Select razaosocial from tb_cadastro_fiscal where cadastro = @cadastro"
        cmdConsultaCadastro.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmdConsultaCadastro.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()

        razaosocial = Convert.ToString(cmdConsultaCadastro.ExecuteScalar)

        'Fechando conexão
        conn.Close()


        If razaosocial = Nothing Then
            Return "0"
        End If

        Return razaosocial
    End Function

    ''' <summary>
    ''' Inserts one document and stores the file when a PDF path is given. Returns "" on success or
    ''' the exception message on failure. PDF storage errors are shown inside GravarPDF and are not
    ''' returned.
    ''' </summary>
    Function Gravar(exercicio As Integer, cadastro As Double, codigo_tipodocumento As Integer, validade As Date, observacao As String, pdf As String)
        Try
            Dim RegGravados As Integer = 0
            Dim consPDF As String = ""

            ' The pdf column only records whether a file was attached, "S" or "N". The bytes
            ' themselves go to the separate pdf table.
            If pdf <> "" Then
                consPDF = "S"
            Else
                consPDF = "N"
            End If

            'Instanciando o objeto command
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "INSERT INTO tb_fiscal_documentos_alvara (exercicio,cadastro,codigo_tipodocumento,validade,observacao,usuario,data_inclusao,pdf) VALUES (@exercicio,@cadastro,@codigo_tipodocumento,@validade,@observacao,@wusuario,@data_inclusao,@pdf)"

            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@codigo_tipodocumento", SqlDbType.Int).Value = codigo_tipodocumento
            cmd.Parameters.Add("@validade", SqlDbType.Date).Value = validade
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 150).Value = observacao
            cmd.Parameters.Add("@wusuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Date.Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@pdf", SqlDbType.VarChar, 1).Value = consPDF

            'Abrindo conexão com o banco para gravar a atulização
            If conn.State = ConnectionState.Closed Then conn.Open()

            'Gravando as atualizações
            RegGravados = cmd.ExecuteNonQuery

            ' On success the row count is replaced by the new row's id. It is read before conn is
            ' closed, so it comes from the same session. For a new id 57, the PDF below is stored
            ' with nome "57".
            If RegGravados > 0 Then RegGravados = fIdentity()

            'Fechando conexão
            conn.Close()

            If pdf <> "" Then
                ' The id is passed as nome and converted to text. Carregar must be called with
                ' this sistema, the same cadastro and that text to find the file again.
                GravarPDF(pdf, 987, cadastro, RegGravados)
            End If

            Return ""

        Catch ex As Exception
            conn.Close()
            Return ex.Message
        End Try
    End Function

    Function fIdentity() As Integer
        Dim RetIdentity As Integer
        Try
            Dim dsIdentity As New DataSet
            Dim daIdentity As New SqlDataAdapter("Select @@IDENTITY", conn)
            daIdentity.Fill(dsIdentity)
            RetIdentity = Integer.Parse(dsIdentity.Tables(0).Rows(0).Item(0).ToString())
        Catch ex As Exception
            RetIdentity = -99
        End Try
        Return RetIdentity
    End Function

    ''' <summary>
    ''' Soft-deletes a document by stamping the exclusion date and user. The row stays in the table,
    ''' and ALIMENTA_GRID stops showing it. An id with no match changes nothing.
    ''' </summary>
    Sub DeletaRegistro(id As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "update tb_fiscal_documentos_alvara set data_exclusao=@data_exclusao,usuario_exclusao=@usuario_exclusao WHERE id = @id"

        cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
        cmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Date.Now
        cmd.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
        cmd.Connection = conn

        'Abrindo conexão com o banco para gravar a atulização
        If conn.State = ConnectionState.Closed Then conn.Open()

        'Gravando as atualizações
        Try
            cmd.ExecuteNonQuery()
        Finally
            'Fechando conexão
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the database by opening conn and closing it at once. Returns "" when it opens and
    ''' "Erro" otherwise.
    ''' </summary>
    Function Conexao()
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Stores the file at caminho as bytes in the pdf table, keyed by sistema, cadastro and nome,
    ''' on the separate PDF connection.
    ''' </summary>
    Public Sub GravarPDF(ByVal caminho As String, sistema As Integer, ByVal cadastro As Double, ByVal nome As String)

        Try

            connPDF.Open()

            Using sqlInsert As New SqlCommand("INSERT INTO pdf(sistema,cadastro,pdf,nome) VALUES (@sistema,@cadastro,@pdf,@nome)", connPDF)

                Try
                    ' The file is read before the other parameters are added. An invalid path
                    ' therefore stops before the insert, closes the connection and shows its own
                    ' message.
                    sqlInsert.Parameters.Add(New SqlParameter("@PDF", SqlDbType.VarBinary)).Value = File.ReadAllBytes(caminho)

                Catch ex As Exception
                    MsgBox("Caminho inválido! " & ex.Message, vbCritical)
                    connPDF.Close()
                    Exit Sub
                End Try


                sqlInsert.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                sqlInsert.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                sqlInsert.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome

                ' Parameters bind by name, so the order of the Add calls above does not matter.
                sqlInsert.ExecuteNonQuery()
                connPDF.Close()
            End Using
        Catch ex As Exception
            connPDF.Close()
            MsgBox("Erro ao gravar pdf:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the stored PDF for the exact cadastro, sistema and nome and opens it through
    ''' CarregarPDF. When nothing matches, Rows(0) throws and the "Erro:" box is shown.
    ''' </summary>
    Public Sub Carregar(ByVal cadastro As Double, ByVal sistema As Integer, ByVal nome As String)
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
    ''' Writes the bytes to the temp folder as nome plus ".pdf", replacing any earlier file of that
    ''' name. The path is kept in caminhoArquivoPDF for AbrirArquivoPDF.
    ''' </summary>
    Public Sub CarregarPDF(ByVal arquivoPDF() As Byte, nome As String)
        caminhoArquivoPDF = ""

        caminhoArquivoPDF = Path.GetTempPath & nome & ".pdf"

        File.WriteAllBytes(caminhoArquivoPDF, arquivoPDF)
        Dim del As Action(Of String) = AddressOf AbrirArquivoPDF

        del.BeginInvoke(caminhoArquivoPDF, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Opens the last file written by CarregarPDF with the program associated with .pdf, so
    ''' CarregarPDF must run first.
    ''' </summary>
    Public Sub AbrirArquivoPDF()
        System.Diagnostics.Process.Start(caminhoArquivoPDF)
    End Sub

End Class
