''' <summary>
''' Reads and writes rows of tb_tipo_arrecadacao through the shared connection conn, and copies them
''' to and from the controls of FrmTipoArrecadacao. The four move methods find a target codigo with
''' a count query and then an ordered query. They pass it to Carregar, which clears the form with
''' limpar and fills each control from that row. Gravar works the other way: it takes the field
''' values as arguments but reads the logo straight from the form's picture box. Most commands open
''' conn only when it is closed and close it afterwards. AlimentaBanco must fill the bank combo
''' before Carregar can select a bank in it.
''' </summary>
Public Class dbTipoArrecadacao

    ''' <summary>
    ''' Returns the next codigo to offer. This is one more than the highest existing codigo, 1 for
    ''' an empty table, and 0 when any query fails, so callers must treat 0 as an error rather than
    ''' a code. Example: with codes 1, 2 and 7 it returns 8, not 3, because gaps are not reused.
    ''' </summary>
    Function codigoautomatico()
        Try
            Dim cod, intcontador As Integer
            Dim cmmCodigo As New SqlClient.SqlCommand("", conn)
            cmmCodigo.CommandText = "Select count(*) from tb_tipo_arrecadacao"
            cmmCodigo.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' The count runs first because max(codigo) over an empty table returns DBNull, and
            ' adding 1 to DBNull would throw, making the method return 0 instead of 1.
            intcontador = cmmCodigo.ExecuteScalar()
            conn.Close()
            If intcontador > 0 Then
                cmmCodigo.CommandText = "Select max(codigo) from tb_tipo_arrecadacao"
                cmmCodigo.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                cod = cmmCodigo.ExecuteScalar() + 1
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
    ''' Loads the row with the lowest codigo. ExecuteScalar returns only the first column of the
    ''' first row, so the ascending sort yields the minimum without TOP. The count guard means an
    ''' empty table leaves the form as it is instead of calling Carregar with no value.
    ''' </summary>
    Sub MovePrimeiro()
        Try
            Dim cmmMover As New SqlClient.SqlCommand("", conn)
            cmmMover.CommandText = "Select count(*) from tb_tipo_arrecadacao"
            cmmMover.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim intContador As Integer = cmmMover.ExecuteScalar
            conn.Close()
            If intContador > 0 Then
                cmmMover.CommandText = "Select codigo from tb_tipo_arrecadacao order by codigo"
                cmmMover.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Carregar runs while conn is still open; its data adapter leaves an already open
                ' connection open, and the Close below ends it.
                Carregar(cmmMover.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the nearest row whose codigo is below the given one, taken as the first row of a
    ''' descending sort. Example: with codes 3, 5 and 9, a codigo of 9 counts 2 rows and loads 5. A
    ''' codigo of 3 counts 0, so the first record stays on screen.
    ''' </summary>
    Sub MoveAnterior(codigo As Integer)
        Try
            Dim cmmMover As New SqlClient.SqlCommand("", conn)
            cmmMover.CommandText = "Select count(*) from tb_tipo_arrecadacao where codigo < " & codigo
            cmmMover.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim intContador As Integer = cmmMover.ExecuteScalar
            conn.Close()
            If intContador > 0 Then
                cmmMover.CommandText = "Select codigo from tb_tipo_arrecadacao where codigo < " & codigo & " order by codigo desc"
                cmmMover.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmmMover.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of MoveAnterior that loads the nearest higher codigo. With codes 3, 5 and 9, a codigo
    ''' of 3 loads 5. From 9 the count is 0 and the last record stays shown.
    ''' </summary>
    Sub MoveProximo(codigo As Integer)
        Try
            Dim cmmMover As New SqlClient.SqlCommand("", conn)
            cmmMover.CommandText = "Select count(*) from tb_tipo_arrecadacao where codigo > " & codigo
            cmmMover.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim intContador As Integer = cmmMover.ExecuteScalar
            conn.Close()
            If intContador > 0 Then
                cmmMover.CommandText = "Select codigo from tb_tipo_arrecadacao where codigo > " & codigo & " order by codigo"
                cmmMover.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmmMover.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row with the highest codigo, taken as the first row of a descending sort; an empty
    ''' table leaves the form unchanged.
    ''' </summary>
    Sub MoveUltimo()
        Try
            Dim cmmMover As New SqlClient.SqlCommand("", conn)
            cmmMover.CommandText = "Select count(*) from tb_tipo_arrecadacao"
            cmmMover.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim intContador As Integer = cmmMover.ExecuteScalar
            conn.Close()
            If intContador > 0 Then
                cmmMover.CommandText = "Select codigo from tb_tipo_arrecadacao Order By codigo desc"
                cmmMover.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmmMover.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows have this codigo, so 0 means the code is free. Unlike the move methods
    ''' there is no Try here, so database errors reach the caller.
    ''' </summary>
    Function VerificaChave(codigo As Integer)
        Dim cmmVerifica As New SqlClient.SqlCommand("", conn)
        cmmVerifica.CommandText = "Select count(*) from tb_tipo_arrecadacao WHERE codigo = " & codigo
        cmmVerifica.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim intContador As Integer = cmmVerifica.ExecuteScalar
        conn.Close()
        Return intContador
    End Function

    ''' <summary>
    ''' The filter is on the id column, so the value passed must be a row's id, such as the one
    ''' Carregar puts in TxtId. Errors are not caught here.
    ''' </summary>
    Sub DeletaRegistro(codigo As Integer)
        Dim cmmDelete As New SqlClient.SqlCommand("", conn)
        cmmDelete.CommandText = "delete from tb_tipo_arrecadacao WHERE id = " & codigo
        cmmDelete.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmmDelete.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts when no row has this codigo and otherwise updates the row with this id. Database
    ''' errors are passed on to the caller.
    ''' </summary>
    Sub Gravar(ByVal codigo As Integer, ByVal banco As String, ByVal tipo As String, ByVal convenio_cedente As String,
               ByVal carteira As String, ByVal agencia As String, ByVal conta As String,
               ByVal localpagamento As String, ByVal codBanco As String, ByVal carteiraRel As String,
               ByVal especiedoc As String, ByVal inativo As String, ByVal recebe_aposvencto As String,
               ByVal segmento As String, ByVal versao_arq As String, ByVal versao_lote As String, ByVal id As String, convenioPix As String, chaveAleatoria As String, clientId As String, clientSecret As String, tokenEndpoint As String, urlApi As String, appKey As String, codigoacesso As String, registrowebservice As String)

        Try
            Dim cmmGravar As New SqlClient.SqlCommand("", conn)
            Dim intExiste As Integer

            ' Insert or update is chosen by codigo, but the update targets the row by id. When
            ' updating, id must therefore belong to the row that holds this codigo; Carregar fills
            ' TxtId and TxtCodigo from the same row.
            cmmGravar.CommandText = "Select count(*) from tb_tipo_arrecadacao WHERE codigo = " & codigo
            cmmGravar.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            intExiste = cmmGravar.ExecuteScalar
            conn.Close()
            If intExiste = 0 Then
                cmmGravar.CommandText = "INSERT INTO tb_tipo_arrecadacao(codigo, banco,tipo, convenio_cedente, carteira, agencia, conta, logotipo, codigo_banco, local_pagamento, carteira_rel, especiedoc, inativo, recebe_aposvencto, segmento, ver_layout_arq, ver_layout_lot, convenioPix, chaveAleatoria, clientId, clientSecret, tokenEndpoint, urlApi, appKey,codigoacesso,registrowebservice) VALUES (@codigo, @banco, @tipo, @convenio_cedente, @carteira, @agencia, @conta, @logotipo, @codBanco, @localpagamento, @carteiraRel, @especiedoc, @inativo, @recebe_aposvencto, @segmento, @ver_layout_arq, @ver_layout_lot, @convenioPix, @chaveAleatoria, @clientId, @clientSecret, @tokenEndpoint, @urlApi, @appKey, @codigoacesso, @registrowebservice)"
                ' @codigo is added only for the insert and @id only for the update, so an update
                ' never changes a row's codigo.
                cmmGravar.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            Else
                cmmGravar.CommandText = "UPDATE tb_tipo_arrecadacao SET banco=@banco, tipo = @tipo, convenio_cedente = @convenio_cedente, carteira=@carteira, agencia=@agencia, conta=@conta, logotipo=@logotipo, codigo_banco=@codbanco, local_pagamento=@localpagamento, carteira_rel=@carteiraRel, especiedoc=@especiedoc, inativo=@inativo, recebe_aposvencto=@recebe_aposvencto, segmento=@segmento, ver_layout_arq=@ver_layout_arq, ver_layout_lot=@ver_layout_lot, convenioPix=@convenioPix, chaveAleatoria=@chaveAleatoria, clientId=@clientId, clientSecret=@clientSecret, tokenEndpoint=@tokenEndpoint, urlApi=@urlApi, appKey=@appKey,codigoacesso=@codigoacesso,registrowebservice=@registrowebservice WHERE id = @id"
                cmmGravar.Parameters.Add("@id", SqlDbType.VarChar, 50).Value = id
            End If

            ' Parameters are matched by name, so the order they are added in does not matter. A
            ' set Size limits what is sent: an agencia of 12 characters goes to the server as its
            ' first 10.
            cmmGravar.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco
            cmmGravar.Parameters.Add("@tipo", SqlDbType.VarChar, 50).Value = tipo
            cmmGravar.Parameters.Add("@convenio_cedente", SqlDbType.VarChar, 150).Value = convenio_cedente
            cmmGravar.Parameters.Add("@carteira", SqlDbType.VarChar, 50).Value = carteira
            cmmGravar.Parameters.Add("@agencia", SqlDbType.VarChar, 10).Value = agencia
            cmmGravar.Parameters.Add("@conta", SqlDbType.VarChar, 30).Value = conta

            cmmGravar.Parameters.Add("@inativo", SqlDbType.VarChar, 1).Value = inativo
            cmmGravar.Parameters.Add("@recebe_aposvencto", SqlDbType.VarChar, 1).Value = recebe_aposvencto
            cmmGravar.Parameters.Add("@segmento", SqlDbType.VarChar, 10).Value = segmento
            cmmGravar.Parameters.Add("@ver_layout_arq", SqlDbType.VarChar, 3).Value = versao_arq
            cmmGravar.Parameters.Add("@ver_layout_lot", SqlDbType.VarChar, 3).Value = versao_lote
            cmmGravar.Parameters.Add("@codigoacesso", SqlDbType.VarChar, 150).Value = codigoacesso
            cmmGravar.Parameters.Add("@registrowebservice", SqlDbType.VarChar, 1).Value = registrowebservice
            cmmGravar.Parameters.Add("@convenioPix", SqlDbType.VarChar, 255).Value = convenioPix
            cmmGravar.Parameters.Add("@chaveAleatoria", SqlDbType.VarChar, 255).Value = chaveAleatoria
            cmmGravar.Parameters.Add("@clientId", SqlDbType.VarChar, 255).Value = clientId
            cmmGravar.Parameters.Add("@clientSecret", SqlDbType.VarChar, 255).Value = clientSecret
            cmmGravar.Parameters.Add("@tokenEndpoint", SqlDbType.VarChar, 255).Value = tokenEndpoint
            cmmGravar.Parameters.Add("@urlApi", SqlDbType.VarChar, 255).Value = urlApi
            cmmGravar.Parameters.Add("@appKey", SqlDbType.VarChar, 255).Value = appKey

            ' If anything in this block throws, the parameters after that point are never added.
            ' The statement then fails at execute, the error reaches the caller, and nothing is
            ' saved.
            Try
                With FrmTipoArrecadacao
                    ' The logo comes from the form rather than from an argument. An empty picture
                    ' box stores NULL, which Carregar turns back into an empty box.
                    If IsNothing(.PBLogo.Image) Then
                        cmmGravar.Parameters.Add("@logotipo", SqlDbType.Image).Value = DBNull.Value
                    Else
                        Dim mstream As New System.IO.MemoryStream()
                        Dim arrImage() As Byte = Nothing
                        ' The image is saved as JPEG whatever format it was loaded in. These are
                        ' the bytes Carregar later decodes with Image.FromStream.
                        .PBLogo.Image.Save(mstream, System.Drawing.Imaging.ImageFormat.Jpeg)
                        arrImage = mstream.ToArray()
                        mstream = Nothing
                        cmmGravar.Parameters.Add("@logotipo", SqlDbType.Image).Value = arrImage
                    End If
                End With
                cmmGravar.Parameters.Add("@codbanco", SqlDbType.VarChar, 5).Value = codBanco
                cmmGravar.Parameters.Add("@localpagamento", SqlDbType.VarChar, 150).Value = localpagamento
                cmmGravar.Parameters.Add("@carteiraRel", SqlDbType.VarChar, 10).Value = carteiraRel
                cmmGravar.Parameters.Add("@especiedoc", SqlDbType.VarChar, 5).Value = especiedoc
            Catch
            End Try

            ' The connection is opened only after the whole parameter list is built, so it is used
            ' just for this one statement and closed after it.
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmmGravar.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            ' A bare Throw passes the original exception and stack trace to the caller, as the
            ' summary above describes.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form first and then fills every control from the one row with this codigo, so no
    ''' field keeps a value from the record shown before. Fill opens and closes conn itself when it
    ''' is closed.
    ''' </summary>
    Sub Carregar(codigo As Integer)
        limpar()
        Dim dtb As New DataSet
        Dim dta As New SqlClient.SqlDataAdapter("Select * from tb_tipo_arrecadacao where codigo = @codigo", conn)
        dta.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        dta.Fill(dtb)
        ' Rows(0) throws when no row has this codigo. The move methods call this inside their own
        ' Try, which shows that error.
        Dim dtr As DataRow = dtb.Tables(0).Rows(0)

        With FrmTipoArrecadacao
            .TxtId.Text = dtr("id").ToString
            .TxtCodigo.Text = dtr("codigo").ToString
            ' SelectedValue is matched against the id ValueMember set by AlimentaBanco, so the
            ' banco column holds a tb_cadbanc id. When no item matches, the combo stays as limpar
            ' left it, with nothing selected.
            .CmbBanco.SelectedValue = dtr("banco").ToString
            .CmbTipo.Text = dtr("tipo").ToString
            .TxtConvenio_Cedente.Text = dtr("convenio_cedente").ToString
            .TxtCarteira.Text = dtr("carteira").ToString
            .TxtAgencia.Text = dtr("agencia").ToString
            .TxtConta.Text = dtr("conta").ToString
            .txtLocalPag.Text = dtr("local_pagamento").ToString
            .txtCodBanco.Text = dtr("codigo_banco").ToString
            .txtCarteiraRel.Text = dtr("carteira_rel").ToString
            .TxtEspecieDoc.Text = dtr("especiedoc").ToString
            ' A NULL logo, as Gravar stores for an empty picture box, leaves the image cleared;
            ' otherwise the stored bytes are decoded and stretched to fit the box.
            If IsDBNull(dtr("logotipo")) Then
                .PBLogo.Image = Nothing
            Else
                ' The stream is not closed here, because an Image created by FromStream needs its
                ' stream for as long as the image is used.
                Dim mstream As New System.IO.MemoryStream(CType(dtr("logotipo"), Byte()))
                Dim img As System.Drawing.Image = System.Drawing.Image.FromStream(mstream)
                .PBLogo.SizeMode = PictureBoxSizeMode.StretchImage
                .PBLogo.Image = img
            End If
            .CmbInativo.Text = dtr("inativo").ToString
            .CmbRecebe_aposvencto.Text = dtr("recebe_aposvencto").ToString
            .CmbSegmento.Text = dtr("segmento").ToString
            .TxtVerLayoutArq.Text = dtr("ver_layout_arq").ToString
            .TxtVerLayoutLote.Text = dtr("ver_layout_lot").ToString
            .txtConvenioPix.Text = dtr("convenioPix").ToString
            .txtChaveAleatoria.Text = dtr("chaveAleatoria").ToString
            .txtDevAppKey.Text = dtr("appKey").ToString
            .txtUrlApi.Text = dtr("urlApi").ToString
            .txtTokenEndPoint.Text = dtr("tokenEndpoint").ToString
            .txtClientID.Text = dtr("clientId").ToString
            .txtClientSecret.Text = dtr("clientSecret").ToString
            .TxtCodigoAcesso.Text = dtr("codigoacesso").ToString
            .CmbRegistroWebService.Text = dtr("registrowebservice").ToString
        End With
    End Sub

    ''' <summary>
    ''' Puts every control that Carregar fills back to a blank state, ready for a new record.
    ''' inativo and registrowebservice default to N and recebe_aposvencto defaults to S instead of
    ''' being left empty.
    ''' </summary>
    Sub limpar()
        With FrmTipoArrecadacao
            .TxtId.Text = ""
            .TxtCodigo.Text = ""
            ' Index -1 clears the selection of the data-bound bank list; setting its Text would
            ' not change the bound value.
            .CmbBanco.SelectedIndex = -1
            .CmbTipo.Text = ""
            .TxtConvenio_Cedente.Text = ""
            .TxtCarteira.Text = ""
            .TxtAgencia.Text = ""
            .TxtConta.Text = ""
            .txtLocalPag.Text = ""
            .txtCodBanco.Text = ""
            .txtCarteiraRel.Text = ""
            .TxtEspecieDoc.Text = ""
            .CmbInativo.Text = "N"
            .CmbRecebe_aposvencto.Text = "S"
            .CmbSegmento.Text = ""
            .TxtVerLayoutArq.Text = ""
            .TxtVerLayoutLote.Text = ""
            .TxtCodigoAcesso.Text = ""
            .PBLogo.Image = Nothing
            .txtConvenioPix.Text = ""
            .txtChaveAleatoria.Text = ""
            .txtDevAppKey.Text = ""
            .txtUrlApi.Text = ""
            .txtTokenEndPoint.Text = ""
            .txtClientID.Text = ""
            .txtClientSecret.Text = ""
            .CmbRegistroWebService.Text = "N"
        End With
    End Sub

    ''' <summary>
    ''' Fills grid with all rows when parametro is empty, or with rows filtered by it otherwise.
    ''' parametro1 is converted to Boolean: "True" picks an exact codigo match, and "False" picks a
    ''' substring match on nome, where "ab" becomes %ab%. A value that does not convert falls to the
    ''' outer Catch and leaves the grid as it was.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As System.Windows.Forms.DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim dstDados As New DataSet
            Dim sql As String
            If parametro = "" Then
                sql = "SELECT * FROM tb_tipo_arrecadacao ORDER BY codigo"
            Else
                If parametro1 Then
                    sql = "SELECT * FROM tb_tipo_arrecadacao WHERE codigo = @codigo ORDER BY codigo"
                Else
                    sql = "SELECT * FROM tb_tipo_arrecadacao WHERE nome LIKE @nome ORDER BY nome"
                End If
            End If
            Dim sqlcmdDados As New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 Then
                        ' The text is converted to Int only when the command runs. Non-numeric
                        ' text fails inside Fill, and its message is shown by the inner Catch.
                        sqlcmdDados.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        sqlcmdDados.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If

                Dim sqldadDados As New SqlClient.SqlDataAdapter(sqlcmdDados)

                ' Turning constraints off lets Fill load the rows without enforcing key or null
                ' rules on the DataSet.
                dstDados.EnforceConstraints = False
                sqldadDados.Fill(dstDados)
            Catch exc As OleDb.OleDbException
                Throw New Exception("Erro BD : " & exc.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                sqlcmdDados.Dispose()
            End Try
            ' When Fill failed, the DataSet has no table, so Tables(0) throws. The empty outer
            ' Catch then leaves the grid's previous contents in place.
            grid.DataSource = dstDados
            grid.DataMember = dstDados.Tables(0).ToString
            ' Widths are set by position, so this needs at least three columns; with SELECT * they
            ' are the table's first three columns.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Binds the bank combo to tb_cadbanc. Each item shows banco, agencia and descricao joined by "
    ''' - " and uses id as its value, which Carregar later selects from the banco column. Under SQL
    ''' Server's default null handling, a NULL in any of the three parts makes the whole shown text
    ''' NULL.
    ''' </summary>
    Sub AlimentaBanco()
        Try
            Dim Sqladao As New SqlClient.SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim DtsDados As New DataSet()
            Sqladao.Fill(DtsDados)
            ' The DataSource is the table's DefaultView, so the combo follows the descricao order
            ' of the query.
            FrmTipoArrecadacao.CmbBanco.DataSource = DtsDados.Tables(0).DefaultView
            FrmTipoArrecadacao.CmbBanco.DisplayMember = "nomeadd"
            FrmTipoArrecadacao.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try
    End Sub
End Class
