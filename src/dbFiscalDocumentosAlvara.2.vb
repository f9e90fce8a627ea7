' Manages the documents attached to a fiscal registration: it lists them, offers the document
' types that the registration's CNAEs call for, inserts and soft-deletes records, and stores or
' opens their PDFs. Form state is reached through the default instance FrmFiscalDocumentosAlvara.
' Records go through conn and PDFs through connPDF. Gravar inserts the record, reads its identity
' with fIdentity while conn is still open, and then calls GravarPDF, which stores the file keyed
' by that identity as text. Carregar later finds the file by the same keys, and CarregarPDF writes
' it to the temp folder and opens it through the caminhoArquivoPDF field.
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls

Public Class dbFiscalDocumentosAlvara

    ''' <summary>
    ''' Temp path that CarregarPDF writes and AbrirArquivoPDF opens. It is shared state, so each new
    ''' CarregarPDF call replaces it.
    ''' </summary>
    Dim caminhoArquivoPDF As String = ""

    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl, ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, ByVal cadastro As Double)

        Try

            ' The source and the columns are cleared first, so the view builds its columns again
            ' from the new DataSet and the indices below match this query.
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()

            consultaGridView.Columns.Clear()

            Dim sql As String = "SELECT dbo.tb_fiscal_documentos_alvara.id,dbo.tb_fiscal_documentos_alvara.cadastro, dbo.tb_fiscal_documentos_alvara.codigo_tipodocumento, dbo.tb_fiscal_tipodocumento.descricao, dbo.tb_fiscal_documentos_alvara.validade, dbo.tb_fiscal_documentos_alvara.observacao, dbo.tb_fiscal_documentos_alvara.pdf FROM dbo.tb_fiscal_documentos_alvara INNER JOIN dbo.tb_fiscal_tipodocumento ON dbo.tb_fiscal_documentos_alvara.codigo_tipodocumento = dbo.tb_fiscal_tipodocumento.codigo"

            ' Soft-deleted rows, those with data_exclusao set by DeletaRegistro, are left out.
            sql += " where dbo.tb_fiscal_documentos_alvara.cadastro = @cadastro and tb_fiscal_documentos_alvara.data_exclusao is null"
            Dim da As New SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            Dim ds As New DataSet
            da.Fill(ds)

            consultaGridControl.DataSource = ds
            consultaGridControl.DataMember = ds.Tables(0).ToString

            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = True

            ' Posicao counts up through the SELECT order: id (hidden), cadastro, type code,
            ' description, validade, observacao, pdf flag.
            Dim Posicao As Integer = -1
            Posicao += 1
            consultaGridView.Columns(Posicao).Visible = False
            consultaGridView.Columns(Posicao).Caption = "id"
            consultaGridView.Columns(Posicao).Width = 5
            consultaGridView.Columns(Posicao).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(Posicao).OptionsColumn.AllowMove = False

            Posicao += 1
            consultaGridView.Columns(Posicao).Visible = True
            consultaGridView.Columns(Posicao).Caption = "Cadastro"
            consultaGridView.Columns(Posicao).Width = 50
            consultaGridView.Columns(Posicao).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(Posicao).OptionsColumn.AllowMove = False

            Posicao += 1
            consultaGridView.Columns(Posicao).Visible = True
            consultaGridView.Columns(Posicao).Caption = "Cód"
            consultaGridView.Columns(Posicao).Width = 15
            consultaGridView.Columns(Posicao).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(Posicao).OptionsColumn.AllowMove = False

            Posicao += 1
            consultaGridView.Columns(Posicao).Visible = True
            consultaGridView.Columns(Posicao).Caption = "Documento"
            consultaGridView.Columns(Posicao).Width = 100
            consultaGridView.Columns(Posicao).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(Posicao).OptionsColumn.AllowMove = False

            Posicao += 1
            consultaGridView.Columns(Posicao).Visible = True
            consultaGridView.Columns(Posicao).Caption = "Validade"
            consultaGridView.Columns(Posicao).Width = 60
            consultaGridView.Columns(Posicao).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(Posicao).OptionsColumn.AllowMove = False

            Posicao += 1
            consultaGridView.Columns(Posicao).Visible = True
            consultaGridView.Columns(Posicao).Caption = "Obs."
            consultaGridView.Columns(Posicao).Width = 60
            consultaGridView.Columns(Posicao).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(Posicao).OptionsColumn.AllowMove = False

            Posicao += 1
            consultaGridView.Columns(Posicao).Visible = True
            consultaGridView.Columns(Posicao).Caption = "PDF"
            consultaGridView.Columns(Posicao).Width = 15
            consultaGridView.Columns(Posicao).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(Posicao).OptionsColumn.AllowMove = False

        Catch ex As Exception
            ' Any failure, including a missing column index, ends up in this single generic
            ' message.
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)

        End Try
    End Sub

    Public Sub AlimentaTipoDocumento(ByVal cadastro As Double)

        Try
            Dim sql As String
            ' Joins the registration's CNAEs to the document types each CNAE requires. GROUP BY
            ' removes repeats when two CNAEs require the same type.
            sql = "SELECT dbo.tb_cadastro_fiscal_cnae.cadastro, dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento, dbo.tb_fiscal_tipodocumento.descricao FROM dbo.tb_cadastro_fiscal_cnae INNER JOIN dbo.tb_cnae_fiscal_documentos ON dbo.tb_cadastro_fiscal_cnae.cnae = dbo.tb_cnae_fiscal_documentos.cnae INNER JOIN dbo.tb_fiscal_tipodocumento ON dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento = dbo.tb_fiscal_tipodocumento.codigo  where cadastro = @cadastro GROUP BY dbo.tb_cadastro_fiscal_cnae.cadastro, dbo.tb_cnae_fiscal_documentos.codigo_tipodocumento, dbo.tb_fiscal_tipodocumento.descricao"

            Dim codcommand As New SqlDataAdapter(sql, conn)
            codcommand.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Dim ds As New DataSet
            codcommand.Fill(ds)
            ' The combo shows descricao and returns codigo_tipodocumento as its value. If the
            ' query fails, the empty Catch leaves the combo as it was.
            FrmFiscalDocumentosAlvara.CmbTipoDocumento.DataSource = ds.Tables(0).DefaultView
            FrmFiscalDocumentosAlvara.CmbTipoDocumento.DisplayMember = "descricao"
            FrmFiscalDocumentosAlvara.CmbTipoDocumento.ValueMember = "codigo_tipodocumento"
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Resets the whole form, and the exercise field returns to WkExercicio.
    ''' </summary>
    Public Sub limpar()
        FrmFiscalDocumentosAlvara.TxtCadastro.Text = ""
        FrmFiscalDocumentosAlvara.TxtExercício.Text = WkExercicio
        FrmFiscalDocumentosAlvara.TxtRazaoSocial.Text = ""
        FrmFiscalDocumentosAlvara.TxtValidade.Text = ""
        FrmFiscalDocumentosAlvara.TxtObservacao.Text = ""
        FrmFiscalDocumentosAlvara.TxtCaminhoPDF.Text = ""
    End Sub

    ''' <summary>
    ''' Clears only the fields of a single document and keeps the registration, so another document
    ''' can be entered for it.
    ''' </summary>
    Public Sub limpar1()
        FrmFiscalDocumentosAlvara.TxtValidade.Text = ""
        FrmFiscalDocumentosAlvara.TxtObservacao.Text = ""
        FrmFiscalDocumentosAlvara.TxtCaminhoPDF.Text = ""
    End Sub

    Public Function BuscaCadastroFiscal(ByVal cadastro As Double)

        Dim command As New SqlCommand("", conn)

        Dim strSQL As String = ""

        strSQL = "Select razaosocial from tb_cadastro_fiscal where cadastro = @cadastro"

        command.CommandText = strSQL
        command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        command.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()

        ' With no matching row, ExecuteScalar gives Nothing and Convert.ToString gives an empty
        ' string. The VB = Nothing test below treats that as equal, so "0" is returned.
        Dim strResult As String = Convert.ToString(command.ExecuteScalar())

        conn.Close()

        If strResult = Nothing Then
            Return "0"
        Else
            Return strResult
        End If


    End Function

    ''' <summary>
    ''' Returns "" on success or the exception message on failure. pdf is a file path on disk; only
    ''' the S/N flag goes into the record.
    ''' </summary>
    Function Gravar(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal codigo_tipodocumento As Integer, ByVal validade As Date, ByVal observacao As String, ByVal pdf As String)

        Try


            Dim p_pdf As String = ""
            Dim resultado As Integer = 0

            If pdf <> "" Then
                p_pdf = "S"
            Else
                p_pdf = "N"
            End If

            Dim command As New SqlCommand("", conn)

            ' COMMAND TEXT INSERT
            command.CommandText = "INSERT INTO tb_fiscal_documentos_alvara " _
            & "(exercicio,cadastro,codigo_tipodocumento,validade,observacao,usuario,data_inclusao,pdf) " _
            & "VALUES " _
            & "(@exercicio,@cadastro,@codigo_tipodocumento,@validade,@observacao,@wusuario,@data_inclusao,@pdf)"


            command.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            command.Parameters.Add("@codigo_tipodocumento", SqlDbType.Int).Value = codigo_tipodocumento
            command.Parameters.Add("@validade", SqlDbType.Date).Value = validade
            command.Parameters.Add("@observacao", SqlDbType.VarChar, 150).Value = observacao
            command.Parameters.Add("@wusuario", SqlDbType.Int).Value = WkCodUsuario
            ' Usada no insert
            command.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Date.Now
            ' The INSERT text contains no @usuario. The user code is passed as @wusuario.
            command.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            command.Parameters.Add("@pdf", SqlDbType.VarChar, 1).Value = p_pdf

            ' VERIFICANDO CONEXAO
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' EXECUTANDO COMMAND
            resultado = command.ExecuteNonQuery

            ' @@IDENTITY belongs to the session, so it must be read before conn.Close. Example: a
            ' new id 42 makes resultado 42, and the PDF is then stored with nome "42".
            If resultado > 0 Then
                resultado = fIdentity()
            End If

            ' FECHANDO CONEXAO
            conn.Close()

            If pdf <> "" Then
                ' The PDF row is keyed by sistema 987, cadastro and the new id as text, and
                ' Carregar needs those same values to find it. A failure inside GravarPDF is shown
                ' there and does not change this method's return value.
                GravarPDF(pdf, 987, cadastro, CStr(resultado))
            End If

            Return ""

        Catch ex As Exception
            conn.Close()
            Return ex.Message
        End Try


    End Function

    Function fIdentity() As Integer

        Try

            Dim ds As New DataSet
            ' Fill runs on the connection Gravar left open, so it reads from that same session.
            ' Fill would open and close conn itself if it were closed.
            Dim da As New SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            Dim md As String
            md = ds.Tables(0).Rows(0).Item(0).ToString
            Return Int32.Parse(md)
        Catch ex As Exception
            ' -99 is returned whenever the value is missing or cannot be parsed.
            Return -99
        End Try

    End Function

    Public Sub DeletaRegistro(ByVal id As Integer)

        Dim command As New SqlCommand("", conn)

        ' Soft delete: the row stays in the table but disappears from ALIMENTA_GRID, which filters
        ' on data_exclusao is null.
        command.CommandText = "update tb_fiscal_documentos_alvara set data_exclusao=@data_exclusao,usuario_exclusao=@usuario_exclusao WHERE id = @id"

        command.Parameters.Add("@id", SqlDbType.Int).Value = id
        command.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Date.Now
        command.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario

        command.Connection = conn

        ' The Open is outside the Try, so a connection failure reaches the caller. Once the
        ' connection is open, Finally closes it even when the update fails.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            command.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns "" if conn can be opened and "Erro" otherwise. Note that it closes conn even when
    ''' conn was already open on entry.
    ''' </summary>
    Function Conexao()

        Try

            ' VERIFICANDO CONEXAO COM O BANCO
            If conn.State = ConnectionState.Closed Then conn.Open()
            conn.Close()
            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try


    End Function

    Public Sub GravarPDF(ByVal caminho As String, ByVal sistema As Integer, ByVal cadastro As Double, ByVal nome As String)

        Try

            ' ABRINDO CONEXAO
            connPDF.Open()

            Using cmd As New SqlCommand("INSERT INTO pdf(sistema,cadastro,pdf,nome) VALUES (@sistema,@cadastro,@pdf,@nome)", connPDF)

                ' OBTENDO ARQUIVO DO DISCO
                Try
                    ' The whole file is read into memory and sent as varbinary. An unreadable path
                    ' closes connPDF and leaves before anything is inserted.
                    cmd.Parameters.Add(New SqlParameter("@PDF", SqlDbType.VarBinary)).Value = System.IO.File.ReadAllBytes(caminho)

                Catch ex As Exception

                    MsgBox("Caminho inválido! " & ex.Message, MsgBoxStyle.Critical)
                    connPDF.Close()

                    Exit Sub

                End Try

                ' INSERINDO DEMAIS VALORES
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                cmd.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome


                ' EXECUTANDO
                cmd.ExecuteNonQuery()


                ' FECHANDO CONEXAO 
                connPDF.Close()

            End Using

        Catch ex As Exception
            connPDF.Close()
            MsgBox("Erro ao gravar pdf:" & ex.Message)

        End Try

    End Sub

    Public Sub Carregar(ByVal cadastro As Double, ByVal sistema As Integer, ByVal nome As String)
        Try
            Dim Ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from pdf where cadastro = @cadastro and sistema = @sistema and nome = @nome", connPDF)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.Fill(Ds)
            ' Rows(0) throws when no PDF matches cadastro, sistema and nome, and the Catch shows
            ' it. With duplicates, the first row returned is used.
            Dim row As DataRow = Ds.Tables(0).Rows(0)
            CarregarPDF(CType(row("pdf"), Byte()), nome)
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub

    Public Sub CarregarPDF(ByVal arquivoPDF As Byte(), ByVal nome As String)

        caminhoArquivoPDF = ""

        ' Example: nome "42" gives 42.pdf in the temp folder, which overwrites a file left by an
        ' earlier call with the same nome.
        caminhoArquivoPDF = System.IO.Path.GetTempPath() & nome & ".pdf"

        System.IO.File.WriteAllBytes(caminhoArquivoPDF, arquivoPDF)

        Dim asyncExec As New Action(Of String)(AddressOf AbrirArquivoPDF)

        ' The parameterless AbrirArquivoPDF is bound through relaxed delegate conversion, so the
        ' argument is ignored. The worker thread opens the path in the field when it runs.
        asyncExec.BeginInvoke(caminhoArquivoPDF, Nothing, Nothing)

    End Sub

    Public Sub AbrirArquivoPDF()
        ' Process.Start with a document path opens it in the program associated with .pdf.
        System.Diagnostics.Process.Start(caminhoArquivoPDF)
    End Sub

End Class
