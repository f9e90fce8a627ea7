' Settles bank return records against the financial register. BaixarFiorilliSyvolin and
' BaixarAguaRincao each read a return line and work out its nosso número. They then call
' BuscaPagamento, and only an empty reply lets them call objBaixa.Importar. After that,
' GravarDetalhes writes "Sim" or "Não" and a message to the detail row. BuscaPagamento may also
' write a duplicate-payment credit through GravarDebitoCredito. The queries shown use the shared
' conn. The two write helpers open it when it is closed and always close it afterwards, so later
' code finds it closed.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Threading.Thread
Imports System.Security.Cryptography
Imports System.Configuration.ConfigurationManager
Imports Newtonsoft.Json
Imports Newtonsoft.Json.JsonConvert
Imports RestSharp
Imports System.ServiceModel
Imports System.Globalization.CultureInfo
Imports System

Partial Public Class dbImportaBaixas

    ''' <summary>
    ''' The first character of retorno is the type code, and only 1 and 2 are handled. Any other
    ''' digit falls through to return "". A non-numeric first character makes the Integer conversion
    ''' throw, and the Catch returns "Erro". The return is "" even when a record is refused, because
    ''' each outcome is stored by GravarDetalhes under idd instead.
    ''' </summary>
    Public Function BaixarFiorilliSyvolin(ByVal retorno As String, ByVal pagamento As Date, ByVal credito As Date, _
                           ByVal idd As Double, ByVal cod_banco As Integer, ByVal valor_pago As Decimal, ByVal wvalor_original As Decimal)
        Try

            Dim tipo As Integer = 0
            Dim nossonumero As Double = 0
            Dim parcela As Integer = 0
            Dim total_juros As Decimal = 0
            Dim valor_parcela As Decimal = 0
            Dim data_pagamento As Date

            tipo = Mid(retorno, 1, 1)

            If tipo = 1 Or tipo = 2 Then
                ' Characters 2 to 12 of retorno (11 characters) give the number. For type 2 it is
                ' used directly as the nosso número. For type 1 it is the cod_lan_its that groups
                ' several fi_itens rows.
                nossonumero = Mid(retorno, 2, 11)
                If tipo = 2 Then
                    ' Type 2 imports only when BuscaPagamento finds no paid record and returns an
                    ' empty string. The detail row then stores Importar's own return text.
                    ' Otherwise the BuscaPagamento message is logged with "Não".
                    retorno = BuscaPagamento(nossonumero, pagamento, credito, cod_banco, "", 0, 0, valor_pago, "", wvalor_original)
                    If retorno = "" Then
                        retorno = objBaixa.Importar(nossonumero, pagamento, credito, valor_pago, cod_banco, wvalor_original, "N", "", 3, "")
                        GravarDetalhes(idd, "Sim", retorno)
                    Else
                        GravarDetalhes(idd, "Não", retorno)
                    End If
                Else

                    Dim ds As New DataSet
                    ' Type 1 settles every fi_itens row of this launch separately, each with its
                    ' own nosso número, amount and BuscaPagamento check.
                    Dim da As New SqlClient.SqlDataAdapter("Select * from fi_itens where cod_lan_its = @nossonumero", conn)
                    da.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
                    da.Fill(ds)
                    total_juros = 0
                    valor_parcela = 0
                    For Each dr As DataRow In ds.Tables(0).Rows
                        ' nossonumero is reused here to hold the item's cod_div_its.
                        ' BuscaNossoNumero then turns that code and the instalment into the nosso
                        ' número checked and imported for this item.
                        nossonumero = dr("cod_div_its").ToString
                        parcela = dr("parcela_its").ToString
                        ' Each of the five parts is rounded to 2 places before adding.
                        ' valor_parcela keeps a running sum over all items, while total_juros
                        ' holds this item alone. Example: 50.00 + 1.25 + 0.50 + 1.00 + 0 = 52.75;
                        ' a second item of 30.00 brings valor_parcela to 82.75.
                        valor_parcela += Math.Round(dr("valor_its"), 2) + Math.Round(dr("corre_its"), 2) + Math.Round(dr("juros_its"), 2) + Math.Round(dr("multa_its"), 2) + Math.Round(dr("acre_its"), 2)
                        total_juros = Math.Round(dr("valor_its"), 2) + Math.Round(dr("corre_its"), 2) + Math.Round(dr("juros_its"), 2) + Math.Round(dr("multa_its"), 2) + Math.Round(dr("acre_its"), 2)

                        nossonumero = BuscaNossoNumero(nossonumero, parcela)
                        ' total_juros here is this item's own total. BuscaPagamento uses it as
                        ' the amount of any duplicate-payment credit it writes.
                        retorno = BuscaPagamento(nossonumero, pagamento, credito, cod_banco, "", 0, 0, total_juros, "", 0)
                        If retorno = "" Then
                            retorno = objBaixa.Importar(nossonumero, pagamento, credito, total_juros, cod_banco, wvalor_original, "N", "", 3, "")
                            ' Every item updates the same idd detail row, so after the loop that
                            ' row holds the outcome of the last item only.
                            GravarDetalhes(idd, "Sim", "Baixa Tipo: DAM")
                        Else
                            GravarDetalhes(idd, "Não", retorno)
                        End If
                    Next

                    ' The summed items are compared with the paid amount only after all items are
                    ' processed. With items totalling 82.75 and 80.00 paid, a message box appears,
                    ' but items already imported stay imported.
                    If valor_parcela <> valor_pago Then
                        MsgBox("Diferença na Baixa da Dam:")
                    End If


                End If
            End If

            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    Public Function BaixarAguaRincao(ByVal retorno As String, ByVal pagamento As Date, ByVal credito As Date, _
                           ByVal idd As Double, ByVal cod_banco As Integer, ByVal valor_pago As Decimal, _
                           ByVal wvalor_original As Decimal, ByVal ano As Integer, ByVal mes As Integer)
        Try

            Dim tipo As Integer = 0
            Dim nossonumero As Double = 0
            Dim parcela As Integer = 0
            Dim total_juros As Decimal = 0
            Dim valor_parcela As Decimal = 0
            Dim data_pagamento As Date
            Dim cadastro As Double = 0
            Dim codigo As Integer = 0

            ' Characters 28 to 35 of retorno hold the connection code. It maps to a cadastro, and
            ' cadastro with ano and mes gives the nosso número. Only a positive nosso número goes
            ' on to the check and import. Otherwise "Erro" is returned and no detail row is
            ' written.
            codigo = Mid(retorno, 28, 8)
            cadastro = BuscaCadastroAguaRincao(codigo)
            nossonumero = BuscaNossoNumeroAguaLorritec(cadastro, ano, mes)

            If nossonumero > 0 Then
                retorno = BuscaPagamento(nossonumero, pagamento, credito, cod_banco, "", 0, 0, valor_pago, "", 0)
                If retorno = "" Then
                    retorno = objBaixa.Importar(nossonumero, pagamento, credito, valor_pago, cod_banco, wvalor_original, "N", "", 3, "")
                    GravarDetalhes(idd, "Sim", retorno)
                Else
                    GravarDetalhes(idd, "Não", retorno)
                End If
                Return ""
            Else
                Return "Erro"
            End If

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function


    ''' <summary>
    ''' Looks up the cadastro whose lig_s_fat_conver equals codigo and returns the first row's value
    ''' as a boxed Double. When no row matches, Rows(0) throws and the result is 0. A value that
    ''' cannot convert to Double also gives 0.
    ''' </summary>
    Public Function BuscaCadastroAguaRincao(ByVal codigo As Integer) As Object
        Try

            Dim nossonumero As Double = 0
            Dim ds As New DataSet
            Dim strsql As String = ""

            strsql = "Select cadastro from tb_cadlig_agua where lig_s_fat_conver = @codigo"

            Dim da As New SqlClient.SqlDataAdapter(strsql, conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            nossonumero = dr(0).ToString

            Return nossonumero

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Stores the outcome of one detail row, with Nothing turned into "" for both texts. The
    ''' connection is opened only when closed but is always closed at the end. An exception from
    ''' ExecuteNonQuery goes up to the caller; in the Baixar functions it becomes "Erro".
    ''' </summary>
    Public Sub GravarDetalhes(ByVal id As Double, ByVal importado As String, ByVal observacoes As String)

        Dim sqlAtualiza As New SqlClient.SqlCommand("", conn)
        sqlAtualiza.CommandText = "update tb_importa_baixa_detalhes set importado = @importado," & _
                                                                       "observacoes = @observacoes" & _
                                                                       " where id = @id"
        sqlAtualiza.Parameters.AddWithValue("@importado", If(importado, ""))
        sqlAtualiza.Parameters.AddWithValue("@observacoes", If(observacoes, ""))
        sqlAtualiza.Parameters.AddWithValue("@id", id)

        sqlAtualiza.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        sqlAtualiza.ExecuteNonQuery()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Writes importado, a hyphen and the first 94 characters of observacoes into the
    ''' automatic-debit return row matched by header id and sequence. Example: "Sim" with a
    ''' 120-character message stores 3 + 1 + 94 = 98 characters. The connection is handled as in
    ''' GravarDetalhes.
    ''' </summary>
    Public Sub GravarDetalhes_debito(ByVal id As Double, ByVal sequencia As Integer, ByVal importado As String, ByVal observacoes As String)

        Dim sqlAtualiza As New SqlClient.SqlCommand("", conn)

        sqlAtualiza.CommandText = "update tb_debitoautomatico_retorno set observacao = @observacao" & _
                                                                       " where id_header_retorno = @id" & _
                                                                       " and sequencia = @sequencia"
        sqlAtualiza.Parameters.AddWithValue("@observacao", importado & "-" & If(Mid(observacoes, 1, 94), ""))
        sqlAtualiza.Parameters.AddWithValue("@id", id)
        sqlAtualiza.Parameters.AddWithValue("@sequencia", sequencia)

        sqlAtualiza.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        sqlAtualiza.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Returns "" when no paid record exists for nossonumero, which callers take as leave to
    ''' import. Any other text makes them log "Não" and skip the import. This includes a message
    ''' built here and the "Erro" from the Catch. Only the first matching row is examined, and no
    ''' ORDER BY fixes which one that is.
    ''' </summary>
    Public Function BuscaPagamento(ByVal nossonumero As Double, ByVal pagamento As Date, ByVal credito As Date, _
                                   ByVal id_banco As Integer, ByVal vencimento As String, ByVal sequencia_registro As Integer, _
                                   ByVal id_header_arquivo As Double, ByVal valor_pago As Decimal, ByVal debito_automatico As String, _
                                   ByVal valor_origem As Decimal) As Object

        Try

            Dim lista_credito As New ArrayList
            ' A first element of "S" from GerarCredito(1) turns on the duplicate-payment credits
            ' below; any other value means no credit is written.
            lista_credito = objGeral.GerarCredito(1)

            Dim retorno As String = ""
            Dim strsql As String = ""
            ' For firm 60, a non-empty vencimento limits the match to that due date. Without one,
            ' any paid row with the number matches.
            If WkCodFirma = 60 And vencimento <> "" Then
                strsql = "Select * from tb_cadastro_financeiro where nossonumero = @nossonumero and " & _
                      " not pagamento is null and vencimento = @vencimento"
            Else
                strsql = "Select * from tb_cadastro_financeiro where nossonumero = @nossonumero and " & _
                      " not pagamento is null"
            End If
            ' Firm 113 also needs the row value to equal valor_origem, or parcela to be 0. Some
            ' callers in this file pass 0, so for them only zero-value or parcela 0 rows match.
            If WkCodFirma = 113 Then
                strsql &= " and (valor = @valor or parcela=0)"
            End If

            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter(strsql, conn)
            da.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            If WkCodFirma = 60 And vencimento <> "" Then
                da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            End If
            If WkCodFirma = 113 Then
                da.SelectCommand.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor_origem
            End If
            ' The search may run up to 240 seconds before the command times out, and the Catch
            ' then returns "Erro".
            da.SelectCommand.CommandTimeout = 240
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then

                Dim dr As DataRow = ds.Tables(0).Rows(0)

                ' A null data_credito means the row is paid but not yet credited. If valor_pago is
                ' also null, the wording depends on data_inscricao_divida rather than
                ' data_cancelamento.
                If IsDBNull(dr("data_credito")) Then
                    If Not IsDBNull(dr("valor_pago")) Then
                        ' The credit carries the incoming valor_pago, not the row's stored
                        ' payment, for both amount arguments. The error message is still returned
                        ' afterwards, so the payment itself is never imported on this path.
                        If dr("valor_pago") > 0 And lista_credito(0) = "S" Then
                            Call GravarDebitoCredito(id_header_arquivo, sequencia_registro, "C", dr("contribuinte") _
                                            , dr("sistema") _
                                            , dr("seqsistema") _
                                            , dr("ano") _
                                            , dr("mes") _
                                            , dr("parcela") _
                                            , dr("cddivida") _
                                            , dr("cdsubdivida") _
                                            , dr("nossonumero") _
                                            , dr("vencimento") _
                                            , pagamento _
                                            , credito _
                                            , dr("valor") _
                                            , valor_pago _
                                            , valor_pago _
                                            , debito_automatico & "CREDITO POR PAGAMENTO EM DUPLICIDADE", id_banco)
                        End If

                        If Not IsDBNull(dr("data_cancelamento")) Then
                            retorno = "Erro - Registro em divida ativa, Cadastro: " & dr("seqsistema") & _
                                          " Ano: " & dr("ano") & _
                                          " Mês: " & dr("mes") & _
                                          " Vencto:" & dr("vencimento")
                        Else
                            retorno = "Erro - Registro consta pagamento, nosso numero: " & nossonumero
                        End If
                    Else
                        If Not IsDBNull(dr("data_inscricao_divida")) Then
                            retorno = "Erro - Registro em divida ativa, Cadastro: " & dr("seqsistema") & _
                                          " Ano: " & dr("ano") & _
                                          " Mês: " & dr("mes") & _
                                          " Vencto:" & dr("vencimento")
                        Else
                            retorno = "Erro - Registro consta pagamento, nosso numero: " & nossonumero
                        End If
                    End If

                    Return retorno
                Else
                    ' The same payment and credit dates with a bank recorded mean this line was
                    ' already processed, so no credit is written. Different dates count as a
                    ' second payment, which gets a credit when credits are on.
                    If dr("pagamento") = pagamento And dr("data_credito") = credito And Not IsDBNull(dr("id_banco_baixa")) Then
                        retorno = "Débito ja importado anteriormente!"
                    Else
                        If dr("valor_pago") > 0 And lista_credito(0) = "S" Then

                            Call GravarDebitoCredito(id_header_arquivo, sequencia_registro, "C", dr("contribuinte") _
                                            , dr("sistema") _
                                            , dr("seqsistema") _
                                            , dr("ano") _
                                            , dr("mes") _
                                            , dr("parcela") _
                                            , dr("cddivida") _
                                            , dr("cdsubdivida") _
                                            , dr("nossonumero") _
                                            , dr("vencimento") _
                                            , pagamento _
                                            , credito _
                                            , dr("valor") _
                                            , valor_pago _
                                            , valor_pago _
                                            , debito_automatico & "CREDITO POR PAGAMENTO EM DUPLICIDADE", id_banco)
                        End If

                        If Not IsDBNull(dr("data_cancelamento")) Then
                            retorno = "Erro - Registro em divida ativa, Cadastro: " & dr("seqsistema") & _
                                          " Ano: " & dr("ano") & _
                                          " Mês: " & dr("mes") & _
                                          " Vencto:" & dr("vencimento")
                        Else
                            ' A null tipo_baixa or a value of 1 gives the bank wording. Any other
                            ' value gives the tesouraria wording, and id_banco_baixa is printed in
                            ' both.
                            If IsDBNull(dr("tipo_baixa")) Then
                                retorno = "Consta Pagamento no dia: " & dr("pagamento").ToString & _
                                              " Recebido no banco: " & dr("id_banco_baixa").ToString & _
                                              " Valor Pago: " & dr("valor_pago").ToString & _
                                              " Cadastro: " & dr("seqsistema") & _
                                              " Ano: " & dr("ano") & _
                                              " Mês: " & dr("mes") & _
                                              " Vencto:" & dr("vencimento")
                            Else
                                If dr("tipo_baixa").ToString = 1 Then
                                    retorno = "Consta Pagamento no dia: " & dr("pagamento").ToString & _
                                                  " Recebido no banco: " & dr("id_banco_baixa").ToString & _
                                                  " Valor Pago: " & dr("valor_pago").ToString & _
                                                  " Cadastro: " & dr("seqsistema") & _
                                                  " Ano: " & dr("ano") & _
                                                  " Mês: " & dr("mes") & _
                                                  " Vencto:" & dr("vencimento")
                                Else
                                    retorno = "Consta Pagamento no dia: " & dr("pagamento").ToString & _
                                                  " Recebido na tesouraria: " & dr("id_banco_baixa").ToString & _
                                                  " Valor Pago: " & dr("valor_pago").ToString & _
                                                  " Cadastro: " & dr("seqsistema") & _
                                                  " Ano: " & dr("ano") & _
                                                  " Mês: " & dr("mes") & _
                                                  " Vencto:" & dr("vencimento")
                                End If
                            End If
                        End If

                    End If

                    Return retorno
                End If

            End If

            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' When vencimento is given, counts rows for nossonumero where either the due date or the value
    ''' matches; otherwise only valor is tested. The count comes back as text, e.g. "2", or "Erro"
    ''' on failure. vencimento is sent as text into a Date parameter, so it must be a date string
    ''' the provider can convert.
    ''' </summary>
    Public Function BuscaDebitoVencto(ByVal nossonumero As Double, ByVal vencimento As String, ByVal valor As Decimal) As Object

        Try

            Dim ds As New DataSet
            Dim strsql As String = ""

            If vencimento <> "" Then
                strsql = "Select count(*) from tb_cadastro_financeiro where nossonumero = @nossonumero and (vencimento = @vencimento or valor=@valor)"
            Else
                strsql = "Select count(*) from tb_cadastro_financeiro where nossonumero = @nossonumero and valor=@valor"
            End If

            Dim da As New SqlClient.SqlDataAdapter(strsql, conn)
            da.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            If vencimento <> "" Then
                da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            End If
            da.SelectCommand.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            da.Fill(ds)

            Dim dr As DataRow = ds.Tables(0).Rows(0)
            Return dr(0).ToString

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

End Class
