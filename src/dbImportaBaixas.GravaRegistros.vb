Imports System.Data.SqlClient

Partial Public Class dbImportaBaixas

    Function fIdentity() As Double
        Try
            Dim dsGrava As DataSet = New DataSet
            Dim daGrava As SqlDataAdapter
            ' The SELECT needs the connection the caller left open, because @@IDENTITY is scoped
            ' to the session.
            daGrava = New SqlDataAdapter("Select @@IDENTITY", conn)
            daGrava.Fill(dsGrava)
            fIdentity = dsGrava.Tables(0).Rows(0).Item(0).ToString
        Catch ex As Exception
            fIdentity = -99
        End Try
    End Function

    ''' <summary>
    ''' Inserts one import header row and returns the new row's identity. It returns 0 when no row
    ''' was written and -99 when the identity could not be read. A single insert that writes one row
    ''' and then reads identity 57 returns 57.
    ''' </summary>
    Function GravaRegistroHeader(tipo_Arquivo As String, convenio As String, codigo_banco As String, nome_arquivo As String, data_importacao As String, wsobrescrever As String)
        Dim qtd As Double = 0
        Dim sqlGrava As New SqlCommand("", conn)

        sqlGrava.CommandText = "INSERT INTO tb_importa_baixa_header(tipo_arquivo,convenio,codigo_banco,nome_arquivo," &
                                "data_importacao,usuario,sobrescrever) " &
                                "values (@tipo_arquivo,@convenio,@codigo_banco,@nome_arquivo," &
                               "@data_importacao,@usuario,@sobescrever)"

        sqlGrava.Parameters.Add("@tipo_arquivo", SqlDbType.VarChar, 10).Value = tipo_Arquivo
        sqlGrava.Parameters.Add("@convenio", SqlDbType.VarChar, 30).Value = convenio
        sqlGrava.Parameters.Add("@codigo_banco", SqlDbType.VarChar, 3).Value = codigo_banco
        sqlGrava.Parameters.Add("@nome_arquivo", SqlDbType.VarChar, 255).Value = nome_arquivo
        ' The date arrives as a string and is converted to DateTime by the parameter when the
        ' command executes. Text that cannot be read as a date makes the insert throw.
        sqlGrava.Parameters.Add("@data_importacao", SqlDbType.DateTime).Value = data_importacao
        ' WkCodUsuario is the user code held elsewhere in the class and is stamped on the row.
        sqlGrava.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        sqlGrava.Parameters.Add("@sobescrever", SqlDbType.VarChar, 1).Value = wsobrescrever

        Try
        ' The connection is opened only when closed, so a caller that already opened it keeps
        ' using that same session.
        If conn.State = ConnectionState.Closed Then conn.Open()
        qtd = sqlGrava.ExecuteNonQuery()
        If qtd > 0 Then
            ' fIdentity is called here, before the Finally closes the connection, because reading
            ' it after Close would lose the session that did the insert.
            qtd = fIdentity()
        End If
        Finally
        ' The Finally closes the shared connection even when the insert throws. Every call
        ' therefore leaves conn closed, whatever state it arrived in.
        conn.Close()
        sqlGrava.Dispose()
        End Try
        sqlGrava = Nothing

        Return qtd

    End Function

    'Grava header debito automatico
    Function GravaRegistroHeader_debito(codigo_convenio As String, nome_empresa As String, codigo_banco As String, nome_banco As String, sequencial As Integer, versao_layout As String, data_geracao As Date, nome_arquivo As String)
        ' Stores the row count first, then replaces it with the new identity. The return values
        ' follow GravaRegistroHeader: 0, -99 or the id.
        Dim qtd As Double = 0
        Dim sqlGrava As New SqlCommand("", conn)

        sqlGrava.CommandText = "INSERT INTO tb_debitoautomatico_header_retorno(codigo_convenio,nome_empresa,codigo_banco,nome_banco,sequencial,versao_layout," &
                               "data_geracao,nome_arquivo,usuario,data_importacao) values(@codigo_convenio,@nome_empresa,@codigo_banco,@nome_banco,@sequencial,@versao_layout,@data_geracao,@nome_arquivo,@usuario,@data_importacao)"

        sqlGrava.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = codigo_convenio
        sqlGrava.Parameters.Add("@nome_empresa", SqlDbType.VarChar, 20).Value = nome_empresa
        sqlGrava.Parameters.Add("@codigo_banco", SqlDbType.VarChar, 3).Value = codigo_banco
        sqlGrava.Parameters.Add("@nome_banco", SqlDbType.VarChar, 20).Value = nome_banco

        sqlGrava.Parameters.Add("@sequencial", SqlDbType.Int).Value = sequencial
        sqlGrava.Parameters.Add("@versao_layout", SqlDbType.VarChar, 2).Value = versao_layout

        sqlGrava.Parameters.Add("@data_geracao", SqlDbType.Date).Value = data_geracao
        sqlGrava.Parameters.Add("@nome_arquivo", SqlDbType.VarChar, 255).Value = nome_arquivo
        sqlGrava.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        ' The import timestamp is the local clock at insert time, not a value from the file.
        sqlGrava.Parameters.Add("@data_importacao", SqlDbType.DateTime).Value = Now

        ' There is no Try/Finally here, so an exception from Open or ExecuteNonQuery propagates to
        ' the caller before Close is reached.
        If conn.State = ConnectionState.Closed Then conn.Open()
        qtd = sqlGrava.ExecuteNonQuery()
        If qtd > 0 Then
            ' As in GravaRegistroHeader, the identity is read before Close so it comes from the
            ' same session as the insert.
            qtd = fIdentity()
        End If
        conn.Close()
        sqlGrava = Nothing

        Return qtd

    End Function
    'GRAVA REGISTRO DETALHE
    Sub GravaRegistroDetalhe(id_header As Double, codigo_banco As String, tipo_registro As String, agencia_arrecadadora As String, sequencia_registro As Integer,
                             data_pagamento As Date, data_credito As Date, valor_recebido As Decimal, valor_tarifa As Decimal,
                             retorno_barra As String, vencimento_titulo As String)
        ' Inserts one detail row linked to a header through id_header. The id is passed as Double
        ' and sent as BigInt, matching the Double that the header methods return.
        Dim sqlGrava As New SqlCommand("", conn)
        sqlGrava.CommandText = "INSERT INTO tb_importa_baixa_detalhes(id_header,codigo_banco,tipo_registro,agencia_arrecadadora,sequencia_registro," &
                                "data_pagamento,data_credito,valor_recebido,valor_tarifa,retorno_barra,vencimento_titulo) " &
                                "values(@id_header,@codigo_banco,@tipo_registro,@agencia_arrecadadora,@sequencia_registro," &
                                "@data_pagamento,@data_credito,@valor_recebido,@valor_tarifa,@retorno_barra,@vencimento_titulo)"

        sqlGrava.Parameters.Add("@id_header", SqlDbType.BigInt).Value = id_header
        sqlGrava.Parameters.Add("@codigo_banco", SqlDbType.VarChar, 3).Value = codigo_banco
        sqlGrava.Parameters.Add("@tipo_registro", SqlDbType.VarChar, 2).Value = tipo_registro
        sqlGrava.Parameters.Add("@agencia_arrecadadora", SqlDbType.VarChar, 10).Value = agencia_arrecadadora
        sqlGrava.Parameters.Add("@sequencia_registro", SqlDbType.Int).Value = sequencia_registro
        sqlGrava.Parameters.Add("@data_pagamento", SqlDbType.Date).Value = data_pagamento
        sqlGrava.Parameters.Add("@data_credito", SqlDbType.Date).Value = data_credito
        sqlGrava.Parameters.Add("@valor_recebido", SqlDbType.Decimal).Value = valor_recebido
        sqlGrava.Parameters.Add("@valor_tarifa", SqlDbType.Decimal).Value = valor_tarifa
        sqlGrava.Parameters.Add("@retorno_barra", SqlDbType.VarChar, 255).Value = retorno_barra
        ' In Visual Basic a Nothing string compares equal to "", so both an empty and a missing
        ' due date are stored as NULL. Any other text must convert to a date or execution throws.
        If vencimento_titulo <> "" Then
            sqlGrava.Parameters.Add("@vencimento_titulo", SqlDbType.Date).Value = vencimento_titulo
        Else
            sqlGrava.Parameters.Add("@vencimento_titulo", SqlDbType.Date).Value = DBNull.Value
        End If


        Try
        If conn.State = ConnectionState.Closed Then conn.Open()
        sqlGrava.ExecuteNonQuery()

        Finally
        ' Close runs even on failure, so a failed detail insert still leaves the connection closed
        ' for the next call.
        conn.Close()
        End Try
        sqlGrava = Nothing

    End Sub

    'Grava Detalhe debito automatico
    Sub GravaRegistroDetalhe_retorno(id_header_retorno As Int32, sequencia As Int32, codigo_registro As String, cliente As String,
                                     ag_debito As String, cliente_banco As String, dt_debito As String, valor As String, retorno As String,
                                     uso_empresa As String, movimento As Int32, valor_pago As Decimal)

        ' Inserts one automatic-debit return detail row. The text fields are trimmed before they
        ' are stored.
        Dim sqlGrava As New SqlCommand("", conn)
        sqlGrava.CommandText = "INSERT INTO tb_debitoautomatico_retorno(id_header_retorno,sequencia,codigo_registro,cliente,ag_debito,cliente_banco," &
                                "dt_debito,valor,retorno,uso_empresa,movimento,valor_pago) " &
                                "values(@id_header_retorno,@sequencia,@codigo_registro,@cliente,@ag_debito,@cliente_banco," &
                                "@dt_debito,@valor,@retorno,@uso_empresa,@movimento,@valor_pago)"

        sqlGrava.Parameters.Add("@id_header_retorno", SqlDbType.Int).Value = id_header_retorno
        sqlGrava.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
        sqlGrava.Parameters.Add("@codigo_registro", SqlDbType.VarChar, 1).Value = codigo_registro
        sqlGrava.Parameters.Add("@cliente", SqlDbType.VarChar, 25).Value = Trim(cliente)
        sqlGrava.Parameters.Add("@ag_debito", SqlDbType.VarChar, 4).Value = Trim(ag_debito)
        sqlGrava.Parameters.Add("@cliente_banco", SqlDbType.VarChar, 14).Value = Trim(cliente_banco)
        ' The debit date and amount are kept as trimmed text of up to 8 and 15 characters, not as
        ' typed values. Only valor_pago is stored as a Decimal.
        sqlGrava.Parameters.Add("@dt_debito", SqlDbType.VarChar, 8).Value = Trim(dt_debito)
        sqlGrava.Parameters.Add("@valor", SqlDbType.VarChar, 15).Value = Trim(valor)
        sqlGrava.Parameters.Add("@retorno", SqlDbType.VarChar, 2).Value = Trim(retorno)
        sqlGrava.Parameters.Add("@uso_empresa", SqlDbType.VarChar, 60).Value = Trim(uso_empresa)
        sqlGrava.Parameters.Add("@movimento", SqlDbType.Int).Value = movimento
        ' No precision or scale is set on this Decimal parameter, so the provider infers them from
        ' the value passed.
        sqlGrava.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago

        ' This follows the same open-if-closed pattern as the other inserts. With no Finally, an
        ' error leaves Close unreached and the exception goes to the caller.
        If conn.State = ConnectionState.Closed Then conn.Open()
        sqlGrava.ExecuteNonQuery()
        conn.Close()

        sqlGrava = Nothing
    End Sub

End Class
