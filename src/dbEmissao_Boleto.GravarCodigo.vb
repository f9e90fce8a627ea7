' Looks up single text values by integer key and writes bank-slip (boleto) data to two tables, all
' through the shared conn field. The three Busca functions run a parameterized select and read the
' first row. They return "" when the column is NULL and "Erro" on any failure, including no
' matching row. GravarCodigo inserts a full row into tb_codigo_de_barras, GravarCodigoAtualiza
' changes only codepix on a row found by many key columns, and GravarCodigoDam overwrites slip
' fields on one tb_dam row by id. Each write opens conn only when it is closed and always closes
' it afterwards, so calls need no particular order but leave conn closed.
Partial Public Class dbEmissao_Boleto

    ''' <summary>
    ''' With no As clause the function returns Object, so callers receive a boxed String and must
    ''' convert it themselves.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim retorno As String = ""
            Dim ds As New DataSet
            ' The dt_exclusao filter leaves out soft-deleted rows, so a deleted code looks exactly
            ' like a missing one and yields "Erro".
            Dim da As New SqlClient.SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            ' Fill opens conn itself when it is closed and restores the previous state afterwards,
            ' so this lookup does not close a connection the caller left open.
            da.Fill(ds)
            ' An empty result makes Rows(0) throw, and the Catch turns that into "Erro". If
            ' several rows match, only the first is read.
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            ' A NULL name keeps the initial "", so "" means the row exists but has no name, while
            ' "Erro" means no row or a failure.
            If Not IsDBNull(dr.Item("nome")) Then
                retorno = dr.Item("nome").ToString()
            End If
            Return retorno
        Catch ex As Exception
            ' The exception is discarded, so a database error and an unknown code both give the
            ' same "Erro" text.
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as BuscaLogradouro, but this lookup has no exclusion filter, so every row with
    ''' the cidadeid is a candidate.
    ''' </summary>
    Public Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim retorno As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            ' Code 0 or an unknown cidadeid gives no row, so Rows(0) throws and the caller gets
            ' "Erro".
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr.Item("cidnome")) Then
                retorno = dr.Item("cidnome").ToString()
            End If
            Return retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the estadosigla column for the estadoid, with the same "" and "Erro" convention as
    ''' the other lookups.
    ''' </summary>
    Public Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim retorno As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr.Item("estadosigla")) Then
                retorno = dr.Item("estadosigla").ToString()
            End If
            Return retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Inserts one row per call with no existence check. Two calls with the same values give two
    ''' rows unless the table itself rejects them.
    ''' </summary>
    Public Sub GravarCodigo(contribuinte As Integer,
                            sistema As Integer,
                            seqsistema As Double,
                            ano As Integer,
                            mes As Integer,
                            parcela As Integer,
                            cddivida As Integer,
                            cdsubdivida As Integer,
                            valor As Decimal,
                            vencimento As Date,
                            banco As String,
                            nossonumero As Double,
                            nossonumero_boleto As String,
                            dvnossonumero_boleto As String,
                            codigo_cedente As String,
                            linha_digitavel As String,
                            codigo_de_barras As String,
                            endereco_sacado As String,
                            cidade_uf_cep_sacado As String,
                            especie_docto As String,
                            instrucoes As String,
                            id_tipo_arrecadacao As Integer,
                            id_usuario As Integer,
                            descricao_debito As String,
                            debito_anterior As String,
                            codepix As String,
                            valor_original As Decimal)
        ' The command is bound to conn here, and every value reaches SQL through named parameters
        ' rather than string concatenation.
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText =
                "insert into tb_codigo_de_barras" &
                "(contribuinte," &
                "sistema," &
                "seqsistema," &
                "ano," &
                "mes," &
                "parcela," &
                "cddivida," &
                "cdsubdivida," &
                "valor," &
                "vencimento," &
                "banco," &
                "nossonumero," &
                "nossonumero_boleto," &
                "dvnossonumero_boleto," &
                "codigo_cedente," &
                "linha_digitavel," &
                "codigo_de_barras," &
                "endereco_sacado," &
                "cidade_uf_cep_sacado," &
                "especie_docto," &
                "instrucoes," &
                "id_tipo_arrecadacao," &
                "id_usuario," &
                "descricao_debito," &
                "debito_anterior," &
                "codepix," &
                "valor_original) " &
                "values " &
                "(@contribuinte," &
                "@sistema," &
                "@seqsistema," &
                "@ano," &
                "@mes," &
                "@parcela," &
                "@cddivida," &
                "@cdsubdivida," &
                "@valor," &
                "@vencimento," &
                "@banco," &
                "@nossonumero," &
                "@nossonumero_boleto," &
                "@dvnossonumero_boleto," &
                "@codigo_cedente," &
                "@linha_digitavel," &
                "@codigo_de_barras," &
                "@endereco_sacado," &
                "@cidade_uf_cep_sacado," &
                "@especie_docto," &
                "@instrucoes," &
                "@id_tipo_arrecadacao," &
                "@id_usuario," &
                "@descricao_debito," &
                "@debito_anterior," &
                "@codepix," &
                "@valor_original)"

        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        ' seqsistema arrives as a Double but is sent as BigInt, so the value is converted to an
        ' integer when the command runs.
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        ' SqlDbType.Date keeps only the day: a vencimento of 10 March at 14:30 is stored as 10
        ' March.
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        ' For sized VarChar parameters, SqlParameter sends at most Size characters. A 4-character
        ' banco such as "0019" is sent as "001" instead of raising an error.
        cmd.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
        ' nossonumero follows the same Double-to-BigInt conversion as seqsistema.
        cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        cmd.Parameters.Add("@nossonumero_boleto", SqlDbType.VarChar, 20).Value = nossonumero_boleto
        ' Size 1 means only the first character of dvnossonumero_boleto is sent.
        cmd.Parameters.Add("@dvnossonumero_boleto", SqlDbType.VarChar, 1).Value = dvnossonumero_boleto
        cmd.Parameters.Add("@codigo_cedente", SqlDbType.VarChar, 30).Value = codigo_cedente
        cmd.Parameters.Add("@linha_digitavel", SqlDbType.VarChar, 100).Value = linha_digitavel
        cmd.Parameters.Add("@codigo_de_barras", SqlDbType.VarChar, 100).Value = codigo_de_barras
        cmd.Parameters.Add("@endereco_sacado", SqlDbType.VarChar, 255).Value = endereco_sacado
        cmd.Parameters.Add("@cidade_uf_cep_sacado", SqlDbType.VarChar, 200).Value = cidade_uf_cep_sacado
        cmd.Parameters.Add("@especie_docto", SqlDbType.VarChar, 10).Value = especie_docto
        ' VarChar without a size takes its length from the value, so instrucoes is not cut here.
        cmd.Parameters.Add("@instrucoes", SqlDbType.VarChar).Value = instrucoes
        cmd.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
        cmd.Parameters.Add("@id_usuario", SqlDbType.Int).Value = id_usuario
        cmd.Parameters.Add("@descricao_debito", SqlDbType.VarChar).Value = descricao_debito
        cmd.Parameters.Add("@debito_anterior", SqlDbType.VarChar, 100).Value = debito_anterior
        cmd.Parameters.Add("@codepix", SqlDbType.VarChar, 255).Value = codepix
        ' Decimal parameters with no precision or scale take them from the value passed.
        cmd.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
        ' String arguments must not be Nothing. A parameter whose Value is Nothing counts as not
        ' supplied, and ExecuteNonQuery then fails.
        cmd.Connection = conn
        ' The connection is opened only when it is closed, but Close always runs afterwards, so a
        ' connection the caller had opened ends up closed. If ExecuteNonQuery throws, Close
        ' still runs and the exception reaches the caller.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Updates only codepix. Every other argument that is used serves to find the row, so the
    ''' caller must pass exactly the values stored by GravarCodigo.
    ''' </summary>
    Public Sub GravarCodigoAtualiza(contribuinte As Integer,
                            sistema As Integer,
                            seqsistema As Double,
                            ano As Integer,
                            mes As Integer,
                            parcela As Integer,
                            cddivida As Integer,
                            cdsubdivida As Integer,
                            valor As Decimal,
                            vencimento As Date,
                            banco As String,
                            nossonumero As Double,
                            nossonumero_boleto As String,
                            dvnossonumero_boleto As String,
                            codigo_cedente As String,
                            linha_digitavel As String,
                            codigo_de_barras As String,
                            endereco_sacado As String,
                            cidade_uf_cep_sacado As String,
                            especie_docto As String,
                            instrucoes As String,
                            id_tipo_arrecadacao As Integer,
                            id_usuario As Integer,
                            descricao_debito As String,
                            debito_anterior As String,
                            codepix As String,
                            valor_original As Decimal)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        ' Rows are matched by equality on all these columns. A stored NULL in any of them never
        ' equals a parameter, so such a row is never updated. Every row that matches is updated,
        ' not just one.
        cmd.CommandText =
                "update tb_codigo_de_barras " &
                    "set codepix=@codepix " &
                    "where contribuinte=@contribuinte " &
                    "and sistema=@sistema " &
                    "and seqsistema=@seqsistema " &
                    "and ano=@ano " &
                    "and mes=@mes " &
                    "and parcela=@parcela " &
                    "and cddivida=@cddivida " &
                    "and cdsubdivida=@cdsubdivida  " &
                    "and valor=@valor " &
                    "and vencimento=@vencimento " &
                    "and banco=@banco " &
                    "and nossonumero=@nossonumero " &
                    "and codigo_cedente = @codigo_cedente " &
                    "and linha_digitavel=@linha_digitavel " &
                    "and codigo_de_barras=@codigo_de_barras " &
                    "and id_tipo_arrecadacao=@id_tipo_arrecadacao " &
                    "and id_usuario=@id_usuario"

        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        ' valor must equal the stored amount exactly. For example, 10.50 passed against a stored
        ' 10.5 still matches, because the comparison is numeric.
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        ' Only the date part of vencimento is compared, because the parameter is typed Date.
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
        ' The Double-to-BigInt conversion happens here too, so the stored nossonumero must equal
        ' the converted value.
        cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        cmd.Parameters.Add("@codigo_cedente", SqlDbType.VarChar, 30).Value = codigo_cedente
        ' The same length limits as in the insert apply, so values cut on insert are cut the same
        ' way here and still match.
        cmd.Parameters.Add("@linha_digitavel", SqlDbType.VarChar, 100).Value = linha_digitavel
        cmd.Parameters.Add("@codigo_de_barras", SqlDbType.VarChar, 100).Value = codigo_de_barras
        cmd.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
        cmd.Parameters.Add("@id_usuario", SqlDbType.Int).Value = id_usuario
        cmd.Parameters.Add("@codepix", SqlDbType.VarChar, 255).Value = codepix
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' The affected-row count is discarded, so an update that matched nothing raises no error.
        ' Close runs after an error too, and the exception reaches the caller.
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Overwrites the slip fields of one tb_dam row chosen by id. An id with no row changes nothing
    ''' and raises no error.
    ''' </summary>
    Public Sub GravarCodigoDam(id As Integer, banco As String, nossonumero As Decimal, nossonumero_boleto As String, dvnossonumero_boleto As String, codigo_cedente As String, linha_digitavel As String, codigo_de_barras As String, endereco_sacado As String, cidade_uf_cep_sacado As String, especie_docto As String, instrucoes As String, id_tipo_arrecadacao As Integer, id_usuario As Integer, descricao_debito As String, code_pix As String)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        ' The update sets every listed column on each call, so any field left out by the caller
        ' must still be passed with its current value, or it is overwritten.
        cmd.CommandText =
                "update tb_dam set banco=@banco," &
                                    "nossonumero=@nossonumero," &
                                    "nossonumero_boleto=@nossonumero_boleto," &
                                    "dvnossonumero_boleto=@dvnossonumero_boleto," &
                                    "codigo_cedente=@codigo_cedente," &
                                    "linha_digitavel=@linha_digitavel," &
                                    "codigo_de_barras=@codigo_de_barras," &
                                    "endereco_sacado=@endereco_sacado," &
                                    "cidade_uf_cep_sacado=@cidade_uf_cep_sacado," &
                                    "especie_docto=@especie_docto," &
                                    "instrucoes=@instrucoes," &
                                    "id_tipo_arrecadacao=@id_tipo_arrecadacao," &
                                    "id_usuario=@id_usuario," &
                                    "descricao_debito=@descricao_debito," &
                                    "codepix=@codepix where id = @id"

        cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
        cmd.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
        ' nossonumero is a Decimal here and goes out as BigInt, so a fractional part does not
        ' survive into the column.
        cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        cmd.Parameters.Add("@nossonumero_boleto", SqlDbType.VarChar, 20).Value = nossonumero_boleto
        ' As in GravarCodigo, only the first character of dvnossonumero_boleto is sent.
        cmd.Parameters.Add("@dvnossonumero_boleto", SqlDbType.VarChar, 1).Value = dvnossonumero_boleto
        cmd.Parameters.Add("@codigo_cedente", SqlDbType.VarChar, 30).Value = codigo_cedente
        cmd.Parameters.Add("@linha_digitavel", SqlDbType.VarChar, 100).Value = linha_digitavel
        cmd.Parameters.Add("@codigo_de_barras", SqlDbType.VarChar, 100).Value = codigo_de_barras
        cmd.Parameters.Add("@endereco_sacado", SqlDbType.VarChar, 255).Value = endereco_sacado
        cmd.Parameters.Add("@cidade_uf_cep_sacado", SqlDbType.VarChar, 200).Value = cidade_uf_cep_sacado
        cmd.Parameters.Add("@especie_docto", SqlDbType.VarChar, 10).Value = especie_docto
        ' instrucoes and descricao_debito have no size, so their full length is sent whatever it
        ' is.
        cmd.Parameters.Add("@instrucoes", SqlDbType.VarChar).Value = instrucoes
        cmd.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
        cmd.Parameters.Add("@id_usuario", SqlDbType.Int).Value = id_usuario
        cmd.Parameters.Add("@descricao_debito", SqlDbType.VarChar).Value = descricao_debito
        ' Unlike the 255 limit in GravarCodigo, codepix has no size here, so a longer code is sent
        ' whole and only the column definition limits it.
        cmd.Parameters.Add("@codepix", SqlDbType.VarChar).Value = code_pix
        cmd.Connection = conn
        ' Connection handling follows GravarCodigo: the connection is opened only when closed and
        ' closed even if the caller had opened it, or if the update throws.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Try
            ' Any failure, such as a Nothing string argument or a value too long for its column,
            ' surfaces here as an exception to the caller.
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
        cmd = Nothing
    End Sub

End Class
