Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms


''' <summary>
''' Backs the fiscal document type form with data access against tb_fiscal_tipodocumento and writes
''' results straight into the FrmFiscalTipoDocumento text boxes. Each navigation method finds a
''' target code in two steps, a count query and then an ordered query, and passes that code to
''' Carregar. Carregar clears the form through Limpar and fills it from the matching row. Gravar
''' chooses between insert and update from the old and new codes, then always calls AtualizaFiscal
''' to carry the code into tb_cadastro_fiscal_cnae. Every method shares the single CadSis.conn
''' connection, opening it only when it is closed and closing it after each command.
''' </summary>
Public Class dbFiscalTipoDocumento
#Region " Metodos - Limpar Campos "

    Public Sub Limpar()
        FrmFiscalTipoDocumento.TxtCodigo.Text = ""
        FrmFiscalTipoDocumento.TxtDescricao.Text = ""
    End Sub
#End Region

#Region " Metodos - Codigo Automatico "
    ''' <summary>
    ''' Returns the largest numeric code plus one, 1 for an empty table and 0 on any error. For
    ''' codes 1, 2 and 7 the count is 3, the max is 7 and the result is 8. The count query runs
    ''' first because max over an empty table yields NULL rather than a number.
    ''' </summary>
    Function codigoautomatico()
        Try
            ' Retorna o próximo código
            Dim num As New Integer
            Dim contador As New SqlCommand("", CadSis.conn)
            contador.CommandText = ("Select count(*) from tb_fiscal_tipodocumento")
            contador.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim con As Integer = contador.ExecuteScalar()
            CadSis.conn.Close()
            If con > 0 Then
                ' convert(int, codigo) makes the max numeric, so "10" ranks above "9". A
                ' non-numeric code makes this query fail, and the method then returns 0.
                contador.CommandText = ("Select max(convert(int, codigo)) from tb_fiscal_tipodocumento")
                contador.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                num = contador.ExecuteScalar + 1
                CadSis.conn.Close()
                Return num
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region

#Region " Metodos - Carregar "

    'Carregar 
    Public Sub Carregar(codigo As String)

        ' Limpar runs first, so the fields stay empty if the lookup below fails.
        Try
            Limpar()

            Dim sdr As New DataSet()
            Dim sda As New SqlDataAdapter("Select * from tb_fiscal_tipodocumento where codigo = @codigo", CadSis.conn)
            sda.SelectCommand.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            sda.Fill(sdr)
            ' Rows(0) throws when no row has this code, and the Catch passes that error on to the
            ' caller after the form has already been cleared.
            Dim dr As DataRow = sdr.Tables(0).Rows(0)

            With FrmFiscalTipoDocumento
                .TxtCodigo.Text = dr.Item("codigo").ToString
                .TxtDescricao.Text = dr.Item("descricao").ToString
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " Metodos - Mover Primeiro "

    'Move primeiro
    Public Sub MovePrimeiro()
        ' Loads the record with the smallest numeric code. ExecuteScalar returns only the first
        ' column of the first row, and the ascending order makes that the minimum. On an empty
        ' table nothing is loaded, and any error is swallowed, so the form keeps what it showed.
        Try
            Dim num As New Integer
            Dim contador As New SqlCommand("", CadSis.conn)
            '' Move
            contador.CommandText = ("Select count(*) from tb_fiscal_tipodocumento")
            contador.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            num = contador.ExecuteScalar

            CadSis.conn.Close()
            If num > 0 Then
                contador.CommandText = ("Select codigo from tb_fiscal_tipodocumento order by convert(int, codigo)")
                contador.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                Carregar(contador.ExecuteScalar())
                CadSis.conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region


#Region " Metodo - Mover Anterior "

    'Move para anterior
    Public Sub MoveAnterior(codigo As String)
        ' Moves to the nearest lower code. With codes 3, 5 and 9 and current 5, the count is 1 and
        ' the descending query returns 3. At the first record the count is 0 and the form is
        ' unchanged, and errors are swallowed.
        Try
            Dim num As New Integer
            Dim contador As New SqlCommand("", CadSis.conn)
            ' Move
            contador.CommandText = ("Select count(*) from tb_fiscal_tipodocumento where codigo < @codigo")
            ' The code is bound as Int, so a non-numeric or empty value fails conversion and the
            ' move is quietly skipped by the Catch.
            contador.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            contador.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            num = contador.ExecuteScalar

            CadSis.conn.Close()
            If num > 0 Then
                contador.CommandText = ("Select codigo from tb_fiscal_tipodocumento where codigo < @codigo order by convert(int, codigo) desc")
                contador.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                Carregar(contador.ExecuteScalar())
                CadSis.conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Metodo - Mover Proximo "

    'Move para o proximo
    Public Sub MoveProximo(codigo As String)
        ' Mirrors MoveAnterior upward. With codes 3, 5, 9 and 12 and current 5, the count is 2 and
        ' the ascending query returns 9. At the last record the count is 0 and nothing changes.
        Try
            Dim num As New Integer
            Dim contador As New SqlCommand("", CadSis.conn)
            ' Move
            contador.CommandText = ("Select count(*) from tb_fiscal_tipodocumento where codigo > @codigo")
            contador.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            contador.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            num = contador.ExecuteScalar

            CadSis.conn.Close()
            If num > 0 Then
                contador.CommandText = ("Select codigo from tb_fiscal_tipodocumento where codigo > @codigo order by convert(int, codigo)")
                contador.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                Carregar(contador.ExecuteScalar())
                CadSis.conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region


#Region " Metodo - Mover Ultimo "

    'Mover ultimo
    Public Sub MoveUltimo()
        ' Follows the same pattern as MovePrimeiro but with descending order, so the largest
        ' numeric code is loaded.
        Try
            Dim num As New Integer
            Dim contador As New SqlCommand("", CadSis.conn)
            ' Move
            contador.CommandText = ("Select count(*) from tb_fiscal_tipodocumento")
            contador.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            num = contador.ExecuteScalar

            CadSis.conn.Close()
            If num > 0 Then
                contador.CommandText = ("Select codigo from tb_fiscal_tipodocumento order by convert(int, codigo) desc")
                contador.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                Carregar(contador.ExecuteScalar())
                CadSis.conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Metodos - Verificar existencia de chave "

    'Verifica chave
    Public Function VerificaChave(codigo As String)
        ' Returns how many rows hold the code, so a nonzero result means it exists. There is no
        ' Try here, so database errors reach the caller.
        Dim existencia As New SqlCommand("", CadSis.conn)
        existencia.CommandText = ("Select count(*) from tb_fiscal_tipodocumento WHERE codigo = @codigo")
        existencia.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
        existencia.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Dim existe As Integer = existencia.ExecuteScalar()
        CadSis.conn.Close()
        Return existe
    End Function
#End Region

#Region " Metodos - Deletar "

    'Deleta
    Public Sub DeletaRegistro(codigo As String)
        ' Deletes the row by code, with the code bound as Int. Errors are not caught here and go
        ' to the caller.
        Dim dele As New SqlCommand("", CadSis.conn)
        dele.CommandText = ("delete from tb_fiscal_tipodocumento WHERE codigo = @codigo")
        dele.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        dele.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        dele.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub
#End Region

#Region " Metodos -Gravar "

    'Grava
    Public Sub Gravar(codigo As String, descricao As String, codigo_antigo As String)

        ' Saves one record as an INSERT or an UPDATE. codigo_antigo is the key the UPDATE matches
        ' on, and codigo becomes the stored code.
        Dim existencia As New SqlCommand("", CadSis.conn)

        Dim verificado As Integer
        ' A changed, non-empty old code forces an update: renaming 3 to 4 sets verificado to 1 and
        ' runs UPDATE ... WHERE codigo = 3. Otherwise the row count for the new code decides, so
        ' an existing code is updated in place and an unknown one is inserted.
        If codigo_antigo <> codigo And codigo_antigo <> "" Then
            verificado = 1
        Else
            If codigo_antigo = "" Then codigo_antigo = codigo
            ' Verifica se a chave existe
            existencia.CommandText = ("Select count(*) from tb_fiscal_tipodocumento WHERE codigo = @codigo")
            existencia.Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            existencia.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            verificado = existencia.ExecuteScalar()
            CadSis.conn.Close()
            ' Cleared because the same command adds @codigo again below, and a duplicate parameter
            ' name would make the save fail.
            existencia.Parameters.Clear()
        End If

        If verificado = 0 Then
            existencia.CommandText = ("INSERT INTO tb_fiscal_tipodocumento (codigo, descricao) VALUES (@codigo,@descricao)")
        Else
            existencia.CommandText = ("UPDATE tb_fiscal_tipodocumento SET codigo=@codigo, descricao = @descricao WHERE codigo = @codigo_antigo")
        End If

        With existencia
            .Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            .Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
            ' @codigo_antigo is added in both cases, but the INSERT text does not reference it.
            .Parameters.Add("@codigo_antigo", SqlDbType.VarChar).Value = codigo_antigo
        End With

        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        existencia.ExecuteNonQuery()
        CadSis.conn.Close()

        ' Runs after every save, insert or update, so linked rows that held the old code take the
        ' new one.
        AtualizaFiscal(codigo, codigo_antigo)

    End Sub

    ''' <summary>
    ''' Sets codigo on every tb_cadastro_fiscal_cnae row whose cnae equals codigo_antigo. When the
    ''' two codes are equal, the statement leaves the values as they were.
    ''' </summary>
    Public Sub AtualizaFiscal(codigo As String, codigo_antigo As String)

        Dim existencia As New SqlCommand("", CadSis.conn)
        existencia.CommandText = ("UPDATE tb_cadastro_fiscal_cnae SET cnae=@codigo WHERE cnae = @codigo_antigo")
        With existencia
            .Parameters.Add("@codigo", SqlDbType.VarChar).Value = codigo
            .Parameters.Add("@codigo_antigo", SqlDbType.VarChar).Value = codigo_antigo
        End With

        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        existencia.ExecuteNonQuery()
        CadSis.conn.Close()

    End Sub
#End Region

#Region " Metodos - Alimenta a Grid "

    ''' <summary>
    ''' Fills the grid with code and description, either for all rows or for a filtered set.
    ''' parametro is the search text, and parametro1 is converted to Boolean to choose a code prefix
    ''' search (True) or a description substring search.
    ''' </summary>
    Public Sub AlimentaGrid(grid As System.Windows.Forms.DataGridView, parametro As String, parametro1 As String)

        Try
            Dim sdr As New DataSet()
            Dim strsql As String
            If parametro = "" Then
                strsql = "SELECT codigo, descricao " &
                 "FROM tb_fiscal_tipodocumento order by codigo"
            Else
                ' parametro1 must convert to Boolean, as "True" or "False" do. Other text raises
                ' an error that the outer Catch swallows, and the grid is left unbound to new
                ' data.
                If parametro1 Then
                    strsql = ("SELECT codigo, descricao " & _
                     "FROM tb_fiscal_tipodocumento WHERE codigo like @codigo order by codigo")
                Else
                    strsql = ("SELECT codigo, descricao FROM tb_fiscal_tipodocumento WHERE descricao LIKE @nome ORDER BY descricao")
                End If
            End If

            Dim cmd As SqlCommand = New SqlCommand(strsql, CadSis.conn)
            Try
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                If parametro <> "" Then
                    If parametro1 = True Then
                        ' Prefix match: "12" becomes "12%", which finds 12, 120 and 1234.
                        cmd.Parameters.Add("codigo", SqlDbType.VarChar).Value = parametro & "%"
                    Else
                        ' Substring match: "ab" becomes "%ab%", which finds the text anywhere in
                        ' the description.
                        cmd.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                    End If
                End If
                Dim da As New SqlDataAdapter(cmd)
                sdr.EnforceConstraints = False
                da.Fill(sdr)
            Catch ex As OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Finally closes the shared connection even when the fill fails, so later methods
                ' find it closed.
                CadSis.conn.Close()
                cmd.Dispose()
            End Try
            'Garrando o tamanho das  colunas
            grid.DataSource = sdr
            ' Binds to the first table of the DataSet by its name. After a failed fill there is no
            ' table, and the outer Catch ends the method without sizing columns.
            grid.DataMember = sdr.Tables(0).ToString
            grid.Columns(0).Width = 80
            grid.Columns(1).Width = 200
            ' Column 0 is fixed at 80, and the description column takes whatever width is left.
            grid.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
