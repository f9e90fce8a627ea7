Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
''' <summary>
''' Data access for tb_tipo_arrecadacao. Every method shares the single CadSis.conn connection: it
''' is opened only when closed and closed again after each statement. The form-facing methods read
''' and write FrmTipoArrecadacao's controls directly through its default instance.
''' </summary>
Public Class dbTipoArrecadacao

    ''' <summary>
    ''' Works out the next code by first counting rows and, only if there are any, taking
    ''' max(codigo) + 1. With codes 1, 2 and 7 the result is 8, because gaps are not reused. An
    ''' empty table gives 1. Any exception gives 0, so callers must treat 0 as "could not compute".
    ''' The result type is Object, since no As clause is given.
    ''' </summary>
    Function codigoautomatico()
        Dim max As Integer
        Dim count As Integer
        Try
            Dim comando_sql As New SqlCommand("", CadSis.conn)
            comando_sql.CommandText = "Select count(*) from tb_tipo_arrecadacao"
            comando_sql.Connection = CadSis.conn

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            ' ExecuteScalar returns Object; assigning it to an Integer relies on late-bound
            ' conversion of the count.
            count = comando_sql.ExecuteScalar

            ' The connection is closed between the two queries, so the second query reopens it
            ' through the State check below.
            CadSis.conn.Close()

            ' The count guard keeps MAX off an empty table, where it would yield NULL and the + 1
            ' would not produce 1.
            If count > 0 Then
                comando_sql.CommandText = "Select max(codigo) from tb_tipo_arrecadacao"
                comando_sql.Connection = CadSis.conn

                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                ' Example: if the highest stored codigo is 12, this returns 13.
                max = comando_sql.ExecuteScalar + 1

                CadSis.conn.Close()
                Return max
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Loads the record with the lowest codigo into the form. ExecuteScalar returns the first
    ''' column of the first row, so ascending order picks the smallest code. An error is shown in
    ''' a message box.
    ''' </summary>
    Public Sub MovePrimeiro()
        Dim count As Integer
        Try
            Dim comando_sql As New SqlCommand("", CadSis.conn)
            comando_sql.CommandText = "Select count(*) from tb_tipo_arrecadacao"
            comando_sql.Connection = CadSis.conn

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            count = comando_sql.ExecuteScalar
            CadSis.conn.Close()
            ' Without rows, ExecuteScalar would return Nothing; the guard skips loading so the
            ' form is left untouched on an empty table.
            If count > 0 Then
                comando_sql.CommandText = "Select codigo from tb_tipo_arrecadacao order by codigo"
                comando_sql.Connection = CadSis.conn

                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                ' Carregar runs while the connection is open. Its adapter then leaves the
                ' connection open, and the Close below shuts it.
                Carregar(comando_sql.ExecuteScalar)

                CadSis.conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the nearest record below the given code. The descending order makes the first row the
    ''' closest lower codigo: with codes 1, 3 and 8 and a current code of 8, code 3 is loaded. When
    ''' nothing lies below, the form is left as it is.
    ''' </summary>
    Public Sub MoveAnterior(ByVal codigo As Integer)
        Dim count As Integer
        Try
            Dim comando_sql As New SqlCommand("", CadSis.conn)
            comando_sql.CommandText = "Select count(*) from tb_tipo_arrecadacao where codigo < " & codigo
            comando_sql.Connection = CadSis.conn

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            count = comando_sql.ExecuteScalar
            CadSis.conn.Close()
            If count > 0 Then
                comando_sql.CommandText = "Select codigo from tb_tipo_arrecadacao where codigo < " & codigo & " order by codigo desc"
                comando_sql.Connection = CadSis.conn

                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                Carregar(comando_sql.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the nearest record above the given code: the ascending order makes the first row the
    ''' closest higher codigo. When no higher code exists, nothing is loaded and the form stays
    ''' unchanged.
    ''' </summary>
    Public Sub MoveProximo(ByVal codigo As Integer)
        Dim count As Integer
        Try
            Dim comando_sql As New SqlCommand("", CadSis.conn)
            comando_sql.CommandText = "Select count(*) from tb_tipo_arrecadacao where codigo > " & codigo
            comando_sql.Connection = CadSis.conn

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            count = comando_sql.ExecuteScalar
            CadSis.conn.Close()
            If count > 0 Then
                comando_sql.CommandText = "Select codigo from tb_tipo_arrecadacao where codigo > " & codigo & " order by codigo"
                comando_sql.Connection = CadSis.conn

                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                Carregar(comando_sql.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record with the highest codigo. The descending order puts it in the first row,
    ''' which is the one ExecuteScalar returns.
    ''' </summary>
    Public Sub MoveUltimo()
        Dim count As Integer
        Try
            Dim comando_sql As New SqlCommand("", CadSis.conn)
            comando_sql.CommandText = "Select count(*) from tb_tipo_arrecadacao"
            comando_sql.Connection = CadSis.conn

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            count = comando_sql.ExecuteScalar
            CadSis.conn.Close()
            If count > 0 Then
                comando_sql.CommandText = "Select codigo from tb_tipo_arrecadacao Order By codigo desc"
                comando_sql.Connection = CadSis.conn

                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                Carregar(comando_sql.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns how many rows already use the given codigo: 0 means the code is free, and a non-zero
    ''' value means it is taken. There is no Try here, so connection or query errors reach the
    ''' caller.
    ''' </summary>
    Function VerificaChave(ByVal codigo As Integer)
        Dim count As Integer
        Dim comando_sql As New SqlCommand("", CadSis.conn)
        comando_sql.CommandText = "Select count(*) from tb_tipo_arrecadacao WHERE codigo = " & codigo
        comando_sql.Connection = CadSis.conn

        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If

        count = comando_sql.ExecuteScalar
        CadSis.conn.Close()
        Return count
    End Function

    ''' <summary>
    ''' Removes the row whose id column equals the value passed in. Errors are not caught and
    ''' propagate to the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal codigo As Integer)
        Dim comando_sql As New SqlCommand("", CadSis.conn)
        comando_sql.CommandText = "delete from tb_tipo_arrecadacao WHERE id = " & codigo
        comando_sql.Connection = CadSis.conn

        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If

        comando_sql.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub

    ''' <summary>
    ''' Saves one record as an insert or an update, chosen by whether the given codigo already
    ''' exists. A new row gets that codigo. An existing row is updated by its id, and its codigo
    ''' itself is not changed. The logo is not a parameter: it is read from the form's picture box.
    ''' Errors are passed on to the caller, so it can tell whether anything was written.
    ''' </summary>
    Public Sub Gravar(ByVal codigo As Integer, ByVal banco As String, ByVal tipo As String, ByVal convenio_cedente As String, ByVal carteira As String, ByVal agencia As String, ByVal conta As String, ByVal localpagamento As String, ByVal codBanco As String, ByVal carteiraRel As String, ByVal especiedoc As String, ByVal inativo As String, ByVal recebe_aposvencto As String, ByVal segmento As String, ByVal versao_arq As String, ByVal versao_lote As String, ByVal id As String, ByVal convenioPix As String, chaveAleatoria As String, clientId As String, clientSecret As String, tokenEndpoint As String, urlApi As String, appKey As String, codigoacesso As String, registrowebservice As String, codbar_inativo As String)

        Try

            Dim count As Integer
            Dim comando_sql As New SqlCommand("", CadSis.conn)
            comando_sql.CommandText = "Select count(*) from tb_tipo_arrecadacao WHERE codigo = " & codigo
            comando_sql.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            count = comando_sql.ExecuteScalar
            CadSis.conn.Close()
            ' Each branch adds only the key its own statement uses: @codigo for INSERT and @id for
            ' UPDATE. The remaining parameters below serve both statements.
            If count = 0 Then
                comando_sql.CommandText = "INSERT INTO tb_tipo_arrecadacao(codigo, banco,tipo, convenio_cedente, carteira, agencia, conta, logotipo, codigo_banco, local_pagamento, carteira_rel, especiedoc, inativo, recebe_aposvencto, segmento, ver_layout_arq, ver_layout_lot, convenioPix, chaveAleatoria, clientId, clientSecret, tokenEndpoint, urlApi, appKey,codigoacesso,registrowebservice,codbar_inativo) VALUES (@codigo, @banco, @tipo, @convenio_cedente, @carteira, @agencia, @conta, @logotipo, @codBanco, @localpagamento, @carteiraRel, @especiedoc, @inativo, @recebe_aposvencto, @segmento, @ver_layout_arq, @ver_layout_lot, @convenioPix, @chaveAleatoria, @clientId, @clientSecret, @tokenEndpoint, @urlApi, @appKey, @codigoacesso, @registrowebservice,@codbar_inativo)"
                comando_sql.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            Else
                comando_sql.CommandText = "UPDATE tb_tipo_arrecadacao SET banco=@banco, tipo = @tipo, convenio_cedente = @convenio_cedente, carteira=@carteira, agencia=@agencia, conta=@conta, logotipo=@logotipo, codigo_banco=@codbanco, local_pagamento=@localpagamento, carteira_rel=@carteiraRel, especiedoc=@especiedoc, inativo=@inativo, recebe_aposvencto=@recebe_aposvencto, segmento=@segmento, ver_layout_arq=@ver_layout_arq, ver_layout_lot=@ver_layout_lot, convenioPix=@convenioPix, chaveAleatoria=@chaveAleatoria, clientId=@clientId, clientSecret=@clientSecret, tokenEndpoint=@tokenEndpoint, urlApi=@urlApi, appKey=@appKey,codigoacesso=@codigoacesso,registrowebservice=@registrowebservice,codbar_inativo=@codbar_inativo WHERE id = @id"
                comando_sql.Parameters.Add("@id", SqlDbType.VarChar).Value = id
            End If

            ' For variable-length parameters the given Size caps what is sent. For example, an
            ' agencia longer than 10 characters is cut to its first 10 when the statement runs.
            comando_sql.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco
            comando_sql.Parameters.Add("@tipo", SqlDbType.VarChar, 50).Value = tipo
            comando_sql.Parameters.Add("@convenio_cedente", SqlDbType.VarChar, 150).Value = convenio_cedente
            comando_sql.Parameters.Add("@carteira", SqlDbType.VarChar, 50).Value = carteira
            comando_sql.Parameters.Add("@agencia", SqlDbType.VarChar, 10).Value = agencia
            comando_sql.Parameters.Add("@conta", SqlDbType.VarChar, 30).Value = conta
            comando_sql.Parameters.Add("@inativo", SqlDbType.VarChar, 1).Value = inativo
            comando_sql.Parameters.Add("@recebe_aposvencto", SqlDbType.VarChar, 1).Value = recebe_aposvencto
            comando_sql.Parameters.Add("@segmento", SqlDbType.VarChar, 10).Value = segmento
            comando_sql.Parameters.Add("@ver_layout_arq", SqlDbType.VarChar, 3).Value = versao_arq
            comando_sql.Parameters.Add("@ver_layout_lot", SqlDbType.VarChar, 3).Value = versao_lote
            comando_sql.Parameters.Add("@codigoacesso", SqlDbType.VarChar, 150).Value = codigoacesso
            comando_sql.Parameters.Add("@registrowebservice", SqlDbType.VarChar, 1).Value = registrowebservice
            comando_sql.Parameters.Add("@codbar_inativo", SqlDbType.VarChar, 3).Value = codbar_inativo

            comando_sql.Parameters.Add("@convenioPix", SqlDbType.VarChar, 255).Value = convenioPix
            comando_sql.Parameters.Add("@chaveAleatoria", SqlDbType.VarChar, 255).Value = chaveAleatoria
            comando_sql.Parameters.Add("@clientId", SqlDbType.VarChar, 255).Value = clientId
            comando_sql.Parameters.Add("@clientSecret", SqlDbType.VarChar, 255).Value = clientSecret
            comando_sql.Parameters.Add("@tokenEndpoint", SqlDbType.VarChar, 255).Value = tokenEndpoint
            comando_sql.Parameters.Add("@urlApi", SqlDbType.VarChar, 255).Value = urlApi
            comando_sql.Parameters.Add("@appKey", SqlDbType.VarChar, 255).Value = appKey

            ' This inner block adds the logo and the last four parameters. A failure at any line
            ' here skips the additions after it and is passed on, so the statement below does not
            ' run.
            Try
                With FrmTipoArrecadacao
                    ' A cleared picture box stores DBNull, which Carregar later turns back into an
                    ' empty picture box.
                    If IsNothing(.PBLogo.Image) Then
                        comando_sql.Parameters.Add("@logotipo", SqlDbType.Image).Value = DBNull.Value
                    Else
                        Dim ms As New MemoryStream()
                        Dim bt As Byte()
                        ' Whatever format the logo was loaded from, it is re-encoded and stored as
                        ' JPEG bytes.
                        Call .PBLogo.Image.Save(ms, Imaging.ImageFormat.Jpeg)
                        bt = ms.ToArray
                        ms = Nothing
                        comando_sql.Parameters.Add("@logotipo", SqlDbType.Image).Value = bt
                    End If
                End With
                comando_sql.Parameters.Add("@codbanco", SqlDbType.VarChar, 5).Value = codBanco
                comando_sql.Parameters.Add("@localpagamento", SqlDbType.VarChar, 150).Value = localpagamento
                comando_sql.Parameters.Add("@carteiraRel", SqlDbType.VarChar, 10).Value = carteiraRel
                comando_sql.Parameters.Add("@especiedoc", SqlDbType.VarChar, 5).Value = especiedoc
            Catch
                Throw
            End Try

            ' The connection was closed after the existence count, so it is reopened here before
            ' executing.
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            comando_sql.ExecuteNonQuery()
            CadSis.conn.Close()
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Clears the form and then fills every control from the row with the given codigo. Rows(0)
    ''' throws when no row matches, and that exception is not caught here. The navigation methods
    ''' catch it themselves, but other callers receive it. The adapter opens and closes the
    ''' connection itself when it finds it closed.
    ''' </summary>
    Public Sub Carregar(ByVal codigo As Integer)
        limpar()
        Dim ds As New DataSet
        Dim inst As New SqlDataAdapter("Select * from tb_tipo_arrecadacao where codigo = @codigo", CadSis.conn)

        inst.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        inst.Fill(ds)

        ' Only the first matching row is shown, so codigo is expected to identify one record.
        Dim rRecebido As DataRow = ds.Tables(0).Rows(0)
        With FrmTipoArrecadacao

            .TxtId.Text = rRecebido.Item("id").ToString()
            .TxtCodigo.Text = rRecebido.Item("codigo").ToString

            ' The stored banco value is matched against CmbBanco's ValueMember. AlimentaBanco must
            ' have bound the combo to tb_cadbanc ids beforehand for the bank to appear selected.
            .CmbBanco.SelectedValue = CInt(Val(rRecebido.Item("banco").ToString()))
            .CmbTipo.Text = rRecebido.Item("tipo").ToString()

            .TxtConvenio_Cedente.Text = rRecebido.Item("convenio_cedente").ToString()
            .TxtCarteira.Text = rRecebido.Item("carteira").ToString()
            .TxtAgencia.Text = rRecebido.Item("agencia").ToString()
            .TxtConta.Text = rRecebido.Item("conta").ToString()

            .txtLocalPag.Text = rRecebido.Item("local_pagamento").ToString()
            .txtCodBanco.Text = rRecebido.Item("codigo_banco").ToString()
            .txtCarteiraRel.Text = rRecebido.Item("carteira_rel").ToString()
            .TxtEspecieDoc.Text = rRecebido.Item("especiedoc").ToString()
            ' A NULL logotipo clears the picture; otherwise the bytes are decoded into an image.
            If IsDBNull(rRecebido.Item("logotipo")) = True Then
                .PBLogo.Image = Nothing
            Else
                ' The MemoryStream is not disposed because an image built with Image.FromStream
                ' needs its stream kept open for as long as the image is used.
                Dim ms As New MemoryStream(CType(rRecebido.Item("logotipo"), Byte()))
                Dim im As Image = Image.FromStream(ms)

                ' Stretch mode makes a logo of any size fill the picture box.
                .PBLogo.SizeMode = PictureBoxSizeMode.StretchImage
                .PBLogo.Image = im
            End If
            .CmbInativo.Text = rRecebido.Item("inativo").ToString
            .CmbRecebe_aposvencto.Text = rRecebido.Item("recebe_aposvencto").ToString
            .CmbSegmento.Text = rRecebido.Item("segmento").ToString
            .TxtVerLayoutArq.Text = rRecebido.Item("ver_layout_arq").ToString
            .TxtVerLayoutLote.Text = rRecebido.Item("ver_layout_lot").ToString

            .txtConvenioPix.Text = rRecebido.Item("convenioPix").ToString
            .txtChaveAleatoria.Text = rRecebido.Item("chaveAleatoria").ToString
            .txtDevAppKey.Text = rRecebido.Item("appKey").ToString
            .txtUrlApi.Text = rRecebido.Item("urlApi").ToString
            .txtTokenEndPoint.Text = rRecebido.Item("tokenEndpoint").ToString
            .txtClientID.Text = rRecebido.Item("clientId").ToString
            .txtClientSecret.Text = rRecebido.Item("clientSecret").ToString
            .TxtCodigoAcesso.Text = rRecebido.Item("codigoacesso").ToString

            .CmbRegistroWebService.Text = rRecebido.Item("registrowebservice").ToString
            .CmbCodBar.Text = rRecebido.Item("codbar_inativo").ToString
        End With

    End Sub

    ''' <summary>
    ''' Resets the form to the defaults a new record starts from: inativo "N", recebe_aposvencto
    ''' "S", codbar "Não", registrowebservice "N", with everything else blank and no logo. Carregar
    ''' calls this first, so no value from a previously shown record survives a load.
    ''' </summary>
    Public Sub limpar()
        With FrmTipoArrecadacao
            .TxtId.Text = ""
            .TxtCodigo.Text = ""
            ' An index of -1 leaves no bank selected rather than defaulting to the first list
            ' entry.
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
            .CmbCodBar.Text = "Não"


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
    ''' Fills the lookup grid. An empty parametro lists every record by codigo. Otherwise
    ''' parametro1, evaluated as a Boolean, chooses between an exact codigo match and a partial nome
    ''' match. The grid is bound to the first result table, and its first three columns are set to
    ''' 50 pixels wide.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)
        Try
            Dim ds As New DataSet
            Dim strsql As String

            If parametro = "" Then
                strsql = "SELECT * FROM tb_tipo_arrecadacao ORDER BY codigo"
            Else
                ' parametro1 arrives as text, so it must read as a Boolean (for example "True" or
                ' "False") for this test to work.
                If parametro1 = True Then
                    strsql = "SELECT * FROM tb_tipo_arrecadacao WHERE codigo = @codigo ORDER BY codigo"
                Else
                    strsql = "SELECT * FROM tb_tipo_arrecadacao WHERE nome LIKE @nome ORDER BY nome"
                End If

            End If

            Dim inst As New SqlCommand(strsql, CadSis.conn)
            Try
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                If parametro <> "" Then
                    If parametro1 = True Then
                        ' The text is converted to an integer only when the command executes. A
                        ' non-numeric search such as "abc" fails during Fill, and the message box
                        ' below reports it.
                        inst.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                    Else
                        ' The value is wrapped in wildcards on both sides. Searching "cai" becomes
                        ' "%cai%", matching any nome that contains it.
                        inst.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If

                Dim dbAdapter As New SqlDataAdapter(inst)
                ' Constraint checking is switched off so the filled table is not validated against
                ' DataSet constraints.
                ds.EnforceConstraints = False
                dbAdapter.Fill(ds)
            Catch ex As OleDbException
                ' OLE DB errors are rethrown with a prefix. This Throw is still inside the outer
                ' Try, whose empty Catch absorbs it.
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' The connection is closed and the command disposed whether or not the fill
                ' succeeded. After a failed fill the DataSet has no table, Tables(0) throws, and
                ' the empty outer Catch leaves the grid as it was.
                CadSis.conn.Close()
                inst.Dispose()
            End Try
            ' Binding through DataMember with the table name shows the first table of the DataSet.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Binds CmbBanco to tb_cadbanc, showing "banco - agencia - descricao" and keeping id as the
    ''' value. Carregar's bank selection depends on this binding, so this should run first. In SQL
    ''' Server, a NULL in any of the joined columns makes the whole display text NULL by default. On
    ''' any error a message is shown and the combo stays unbound.
    ''' </summary>
    Public Sub AlimentaBanco()
        Try
            Dim da As New SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", CadSis.conn)
            Dim ds As New DataSet

            da.Fill(ds)
            FrmTipoArrecadacao.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmTipoArrecadacao.CmbBanco.DisplayMember = "nomeadd"
            FrmTipoArrecadacao.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try
    End Sub

End Class
