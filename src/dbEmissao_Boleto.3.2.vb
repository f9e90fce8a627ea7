' Looks up display text for a street, city and state by numeric code, and stores boleto payment
' data as a new tb_codigo_de_barras row, as a new pix code on a matching row there, or over an
' existing tb_dam row chosen by id. All methods use the class's shared conn connection, which must
' be set before any call. The lookups leave opening and closing to SqlDataAdapter.Fill. The writes
' open conn only when it is closed and close it in every case, so a caller holding it open finds
' it closed afterward. Lookups turn any failure into the text "Erro", while write errors reach the
' caller.
Partial Public Class dbEmissao_Boleto

    ''' <summary>
    ''' With no As clause the function returns Object holding a String. That is the street name, an
    ''' empty string when the name column is NULL, or "Erro" when the query fails or no row matches.
    ''' Streets with dt_exclusao set count as not found.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim nome As String = ""
            Dim ds As New DataSet
            ' Fill opens conn when it is closed and returns it to closed afterward, so this lookup
            ' needs no explicit Open or Close; an already open connection is left open.
            Dim da As New SqlClient.SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            ' Reading Rows(0) throws when no row matched, for example for a code that exists in no
            ' row, and the Catch below turns that into "Erro"; if several rows match, only the
            ' first is read.
            Dim dsR As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dsR("nome")) Then
                nome = dsR("nome").ToString
            End If
            Return nome
        Catch ex As Exception
            ' A missing row, a bad connection and a SQL error all give the same "Erro", which a
            ' caller cannot tell apart from a stored name with that text.
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Uses the same pattern as BuscaLogradouro over tb_cidades, returning the city name, "" for a
    ''' NULL name, or "Erro". Unlike the street lookup it has no dt_exclusao filter, so every city
    ''' row can match.
    ''' </summary>
    Public Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim cidade As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim dsR As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dsR("cidnome")) Then
                cidade = dsR("cidnome").ToString
            End If
            Return cidade
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Uses the same pattern over tb_estados, returning the state abbreviation column as text, with
    ''' "" for NULL and "Erro" for no row or any failure.
    ''' </summary>
    Public Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim estado As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim dsR As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dsR("estadosigla")) Then
                estado = dsR("estadosigla").ToString
            End If
            Return estado
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    'Grava dados em Tabela de Codigo de Barras
    Public Sub GravarCodigo(ByVal contribuinte As Int32, ByVal sistema As Int32, ByVal seqsistema As Double, ByVal ano As Int32, ByVal mes As Int32, ByVal parcela As Int32,
                            ByVal cddivida As Int32, ByVal cdsubdivida As Int32, ByVal valor As Decimal, ByVal vencimento As Date, ByVal banco As String, ByVal nossonumero As Double,
                            ByVal nossonumero_boleto As String, ByVal dvnossonumero_boleto As String, ByVal codigo_cedente As String, ByVal linha_digitavel As String,
                            ByVal codigo_de_barras As String, ByVal endereco_sacado As String, ByVal cidade_uf_cep_sacado As String, ByVal especie_docto As String,
                            ByVal instrucoes As String, ByVal id_tipo_arrecadacao As Int32, ByVal id_usuario As Int32, ByVal descricao_debito As String, ByVal debito_anterior As String,
                            ByVal codepix As String, ByVal valor_original As Decimal)
        ' Inserts one row per call with every argument bound to its like-named column. Nothing
        ' checks for an existing row with the same values, so calling it twice stores two rows
        ' unless a table constraint rejects the second.
        Dim cmdi As New SqlClient.SqlCommand("", conn)
        cmdi.CommandText = "insert into tb_codigo_de_barras(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento," _
        & "banco,nossonumero,nossonumero_boleto,dvnossonumero_boleto,codigo_cedente,linha_digitavel,codigo_de_barras,endereco_sacado,cidade_uf_cep_sacado," _
        & "especie_docto,instrucoes,id_tipo_arrecadacao,id_usuario,descricao_debito,debito_anterior,codepix,valor_original)" _
        & " values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@banco,@nossonumero,@nossonumero_boleto," _
        & "@dvnossonumero_boleto,@codigo_cedente,@linha_digitavel,@codigo_de_barras,@endereco_sacado,@cidade_uf_cep_sacado,@especie_docto,@instrucoes,@id_tipo_arrecadacao,@id_usuario,@descricao_debito,@debito_anterior,@codepix,@valor_original)"
        cmdi.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmdi.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        ' seqsistema and nossonumero arrive as Double but are sent as BigInt, so they are
        ' converted to 64-bit integers when the command runs rather than when the parameter is
        ' set.
        cmdi.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmdi.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmdi.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmdi.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmdi.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmdi.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmdi.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmdi.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        ' Sizes on VarChar parameters cap what is sent, so a banco longer than 3 characters is cut
        ' to 3 instead of failing. @instrucoes and @descricao_debito have no size, so their length
        ' follows the value. A Nothing string leaves a parameter without a value, and the command
        ' then fails.
        cmdi.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
        cmdi.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        cmdi.Parameters.Add("@nossonumero_boleto", SqlDbType.VarChar, 20).Value = nossonumero_boleto
        cmdi.Parameters.Add("@dvnossonumero_boleto", SqlDbType.VarChar, 1).Value = dvnossonumero_boleto
        cmdi.Parameters.Add("@codigo_cedente", SqlDbType.VarChar, 30).Value = codigo_cedente
        cmdi.Parameters.Add("@linha_digitavel", SqlDbType.VarChar, 100).Value = linha_digitavel
        cmdi.Parameters.Add("@codigo_de_barras", SqlDbType.VarChar, 100).Value = codigo_de_barras
        cmdi.Parameters.Add("@endereco_sacado", SqlDbType.VarChar, 255).Value = endereco_sacado
        cmdi.Parameters.Add("@cidade_uf_cep_sacado", SqlDbType.VarChar, 200).Value = cidade_uf_cep_sacado
        cmdi.Parameters.Add("@especie_docto", SqlDbType.VarChar, 10).Value = especie_docto
        cmdi.Parameters.Add("@instrucoes", SqlDbType.VarChar).Value = instrucoes
        cmdi.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
        cmdi.Parameters.Add("@id_usuario", SqlDbType.Int).Value = id_usuario
        cmdi.Parameters.Add("@descricao_debito", SqlDbType.VarChar).Value = descricao_debito
        cmdi.Parameters.Add("@debito_anterior", SqlDbType.VarChar, 100).Value = debito_anterior
        cmdi.Parameters.Add("@codepix", SqlDbType.VarChar, 255).Value = codepix
        cmdi.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
        cmdi.Connection = conn
        ' Calling Open on a connection that is already open would throw, so the state is checked
        ' first.
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' If the insert fails, the exception reaches the caller after the connection is closed. On
        ' success it is closed here even if it was already open before the call.
        Try
            cmdi.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
        cmdi = Nothing
    End Sub
    'Grava dados em Tabela de Codigo de Barras
    Public Sub GravarCodigoAtualiza(ByVal contribuinte As Int32, ByVal sistema As Int32, ByVal seqsistema As Double, ByVal ano As Int32, ByVal mes As Int32, ByVal parcela As Int32,
                                    ByVal cddivida As Int32, ByVal cdsubdivida As Int32, ByVal valor As Decimal, ByVal vencimento As Date, ByVal banco As String,
                                    ByVal nossonumero As Double, ByVal nossonumero_boleto As String, ByVal dvnossonumero_boleto As String, ByVal codigo_cedente As String,
                                    ByVal linha_digitavel As String, ByVal codigo_de_barras As String, ByVal endereco_sacado As String, ByVal cidade_uf_cep_sacado As String,
                                    ByVal especie_docto As String, ByVal instrucoes As String, ByVal id_tipo_arrecadacao As Int32, ByVal id_usuario As Int32,
                                    ByVal descricao_debito As String, ByVal debito_anterior As String, ByVal codepix As String, ByVal valor_original As Decimal)
        ' Only codepix is written; the row is found by equality on the key, amount, due date,
        ' bank, numbering, barcode, type and user columns.
        Dim cmdi As New SqlClient.SqlCommand("", conn)
        ' Each WHERE column must equal its argument exactly, so a row that differs in any one of
        ' them is not touched. With no match the update affects zero rows and raises no error, and
        ' with several matches all of them get the new pix code. A stored NULL in any compared
        ' column also prevents a match, since = never matches NULL.
        cmdi.CommandText = "update tb_codigo_de_barras set codepix=@codepix" _
        & " where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and" _
        & " ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida " _
        & " and valor=@valor and vencimento=@vencimento and banco=@banco and nossonumero=@nossonumero" _
        & " and codigo_cedente = @codigo_cedente and linha_digitavel=@linha_digitavel and codigo_de_barras=@codigo_de_barras" _
        & " and id_tipo_arrecadacao=@id_tipo_arrecadacao and id_usuario=@id_usuario"
        cmdi.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmdi.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmdi.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmdi.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmdi.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmdi.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmdi.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmdi.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        ' valor is compared as Decimal and vencimento as Date, which sends only the day. For a row
        ' to match, the caller must pass the same amount and due date that GravarCodigo stored.
        cmdi.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmdi.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmdi.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
        cmdi.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        cmdi.Parameters.Add("@codigo_cedente", SqlDbType.VarChar, 30).Value = codigo_cedente
        cmdi.Parameters.Add("@linha_digitavel", SqlDbType.VarChar, 100).Value = linha_digitavel
        cmdi.Parameters.Add("@codigo_de_barras", SqlDbType.VarChar, 100).Value = codigo_de_barras
        cmdi.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
        cmdi.Parameters.Add("@id_usuario", SqlDbType.Int).Value = id_usuario
        cmdi.Parameters.Add("@codepix", SqlDbType.VarChar, 255).Value = codepix
        cmdi.Connection = conn
        ' The connection is closed after the update even if it was open before. A failing update
        ' also closes it and raises to the caller.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            cmdi.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
        cmdi = Nothing
    End Sub

    ''' <summary>
    ''' Overwrites the boleto columns of the tb_dam row whose id is given. An id with no row changes
    ''' nothing and raises no error. Unlike the tb_codigo_de_barras writes, the statement sets no
    ''' amount or due date columns.
    ''' </summary>
    Public Sub GravarCodigoDam(ByVal id As Integer, ByVal banco As String, ByVal nossonumero As Double, ByVal nossonumero_boleto As String, ByVal dvnossonumero_boleto As String, ByVal codigo_cedente As String,
                               ByVal linha_digitavel As String, ByVal codigo_de_barras As String, ByVal endereco_sacado As String, ByVal cidade_uf_cep_sacado As String, ByVal especie_docto As String, ByVal instrucoes As String,
                               ByVal id_tipo_arrecadacao As Int32, ByVal id_usuario As Int32, ByVal descricao_debito As String, ByVal code_pix As String)
        Dim cmdi As New SqlClient.SqlCommand("", conn)
        cmdi.CommandText = "update tb_dam set banco=@banco,nossonumero=@nossonumero,nossonumero_boleto=@nossonumero_boleto,dvnossonumero_boleto=@dvnossonumero_boleto,codigo_cedente=@codigo_cedente,linha_digitavel=@linha_digitavel,codigo_de_barras=@codigo_de_barras,endereco_sacado=@endereco_sacado,cidade_uf_cep_sacado=@cidade_uf_cep_sacado,especie_docto=@especie_docto,instrucoes=@instrucoes,id_tipo_arrecadacao=@id_tipo_arrecadacao,id_usuario=@id_usuario,descricao_debito=@descricao_debito,codepix=@codepix where id = @id"
        cmdi.Parameters.Add("@id", SqlDbType.Int).Value = id
        cmdi.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
        cmdi.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
        cmdi.Parameters.Add("@nossonumero_boleto", SqlDbType.VarChar, 20).Value = nossonumero_boleto
        cmdi.Parameters.Add("@dvnossonumero_boleto", SqlDbType.VarChar, 1).Value = dvnossonumero_boleto
        cmdi.Parameters.Add("@codigo_cedente", SqlDbType.VarChar, 30).Value = codigo_cedente
        cmdi.Parameters.Add("@linha_digitavel", SqlDbType.VarChar, 100).Value = linha_digitavel
        cmdi.Parameters.Add("@codigo_de_barras", SqlDbType.VarChar, 100).Value = codigo_de_barras
        cmdi.Parameters.Add("@endereco_sacado", SqlDbType.VarChar, 255).Value = endereco_sacado
        cmdi.Parameters.Add("@cidade_uf_cep_sacado", SqlDbType.VarChar, 200).Value = cidade_uf_cep_sacado
        cmdi.Parameters.Add("@especie_docto", SqlDbType.VarChar, 10).Value = especie_docto
        cmdi.Parameters.Add("@instrucoes", SqlDbType.VarChar).Value = instrucoes
        cmdi.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
        cmdi.Parameters.Add("@id_usuario", SqlDbType.Int).Value = id_usuario
        cmdi.Parameters.Add("@descricao_debito", SqlDbType.VarChar).Value = descricao_debito
        ' @codepix has no size here, unlike the 255 limit in the other two writes, so the whole
        ' code_pix string is sent and only the column limits its length.
        cmdi.Parameters.Add("@codepix", SqlDbType.VarChar).Value = code_pix
        cmdi.Connection = conn
        ' This opens the connection only when it is closed, then always closes it afterward. An
        ' exception from the update propagates after the connection is closed.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            cmdi.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
        cmdi = Nothing
    End Sub

End Class
