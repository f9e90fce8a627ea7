' Supports the import of bank settlement files: it totals the amounts of an import batch, looks up
' DAM ids, routes each barcode line to the matching settlement routine, and records debit/credit
' control entries that may create a duplicated-payment copy of a financial record. Every method
' uses the class-level connection conn, opening it only when it is closed and closing it after
' each command. Results come back as strings: an empty string means success, and any other text is
' a message that callers store with GravarDetalhes or pass upward. GravarDebitoCredito is the path
' into DuplicaPagamento, which then hands the new copy to objBaixa.Importar.
Imports Arrecadacao.CadSis
Imports System.Data.SqlClient
Imports DevExpress.XtraRichEdit
Imports Stimulsoft.Report

Partial Public Class dbImportaBaixas


    ''' <summary>
    ''' Returns the SUM of valor_recebido over all detail rows of one import header, as a Decimal
    ''' inside an Object. SUM always yields one row, and with no matching rows that value is DBNull,
    ''' so wvalor stays 0. Any exception, including a failed connection, also gives 0, so a caller
    ''' cannot tell an error from an empty batch.
    ''' </summary>
    Public Function SomaTotal(ByVal id As Double)
        Try
            Dim wvalor As Decimal = 0
            Dim ds As New DataSet
            ' Fill opens conn itself when it is closed and closes it again afterwards, so this
            ' method does not manage the connection state.
            Dim da As New SqlDataAdapter("Select sum(valor_recebido) from tb_importa_baixa_detalhes where id_header=@id", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            da.Fill(ds)
            Dim dw As DataRow
            dw = ds.Tables(0).Rows(0)
            If ds.Tables(0).Rows.Count > 0 Then

                If Not IsDBNull(dw(0)) Then
                    wvalor = dw(0)
                End If
            Else
                wvalor = 0
            End If
            Return wvalor
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Same pattern as SomaTotal, but it sums only detail rows whose importado column is 'Não'. No
    ''' matching rows or any exception give 0.
    ''' </summary>
    Public Function SomaNaoIportado(ByVal id As Double)
        Try
            Dim wvalor As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select sum(valor_recebido) from tb_importa_baixa_detalhes where id_header=@id and importado='Não'", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            da.Fill(ds)
            Dim dw As DataRow
            dw = ds.Tables(0).Rows(0)
            If ds.Tables(0).Rows.Count > 0 Then

                If Not IsDBNull(dw(0)) Then
                    wvalor = dw(0)
                End If
            Else
                wvalor = 0
            End If
            Return wvalor
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Sums valor_pago from tb_importa_naoimportado for the header, a different table from the
    ''' detail lines summed above. DBNull, meaning no rows, or any exception gives 0.
    ''' </summary>
    Public Function SomaDuplicado(ByVal id As Double)
        Try
            Dim wvalor As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select sum(valor_pago) from tb_importa_naoimportado where id_header=@id", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            da.Fill(ds)
            Dim dw As DataRow
            dw = ds.Tables(0).Rows(0)
            If ds.Tables(0).Rows.Count > 0 Then

                If Not IsDBNull(dw(0)) Then
                    wvalor = dw(0)
                End If
            Else
                wvalor = 0
            End If
            Return wvalor
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Finds a DAM id by its nosso numero and due date, and both must match. It returns the first
    ''' id found, or 0 when nothing matches. The id is read through ToString and turned back into an
    ''' Integer by the assignment.
    ''' </summary>
    Public Function BuscaDamPelvivo(ByVal dam As Double, ByVal vencimento As Date)
        Try
            Dim iddam As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select id from tb_dam where nossonumero = @dam and vencimento_dam=@vencimento", conn)
            da.SelectCommand.Parameters.Add("@dam", SqlDbType.BigInt).Value = dam
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            da.Fill(ds)
            Dim dw As DataRow
            If ds.Tables(0).Rows.Count > 0 Then
                dw = ds.Tables(0).Rows(0)
                iddam = dw(0).ToString
            End If
            Return iddam
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Looks a DAM up by its own id plus valor_sugerido, so it returns the id only when the DAM
    ''' exists with exactly that suggested value, and 0 otherwise or on any exception. Example: dam
    ''' 1500 and valor 120.50 return 1500 only if row 1500 has valor_sugerido 120.50.
    ''' </summary>
    Public Function BuscaDamBravotia(ByVal dam As Double, ByVal valor As Decimal)
        Try
            Dim iddam As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select id from tb_dam where id = @dam and valor_sugerido=@valor_sugerido", conn)
            da.SelectCommand.Parameters.Add("@dam", SqlDbType.Int).Value = dam
            da.SelectCommand.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor
            da.Fill(ds)
            Dim dw As DataRow
            If ds.Tables(0).Rows.Count > 0 Then
                dw = ds.Tables(0).Rows(0)
                iddam = dw(0).ToString
            End If
            Return iddam
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Settles one barcode line and records the outcome through GravarDetalhes, with flag "Sim" and
    ''' a type or message when settled, or "Não" plus the reason. The result is "" whenever the line
    ''' was processed, even if settlement failed. Only an exception returns "Erro", so failures must
    ''' be read from the detail records.
    ''' </summary>
    Public Function BaixarSantander240Reg(ByVal barra As String, ByVal pagamento As Date, ByVal credito As Date, _
                                          ByVal idd As Double, ByVal cod_banco As Integer, ByVal valor_pago As Decimal, _
                                          ByVal wvalor_original As Decimal, ByVal vencimento_titulo As Date, ByVal id_header As Double)
        Try
            Dim barras As Double
            Dim tipo As Integer

            ' The whole barcode is converted to Double here. A non-numeric string throws, and the
            ' method returns "Erro" before anything is recorded. This number is the key the DAU
            ' branch uses.
            barras = barra

            ' Character 6 (Mid is 1-based) selects the document kind: 9 means DAM, 8 means
            ' integrated notification, and any other digit is handled as DAU.
            tipo = Mid(barra, 6, 1)
            Dim mensagem As String = ""
            Dim ano_nota As Integer = 0
            Dim nosso_nota As Double = 0

            If tipo = 9 Then
                '-- Grava baixa dos Dams
                barras = Mid(barra, 7, 6)
                If mensagem = "" Then
                    mensagem = objBaixaDam.Importar(id_header, idd, barras, pagamento, credito, valor_pago, cod_banco, "")
                    If mensagem = "" Then
                        GravarDetalhes(idd, "Sim", "Baixa Tipo: DAM")
                    Else
                        GravarDetalhes(idd, "Não", mensagem)
                    End If
                Else
                    GravarDetalhes(idd, "Não", mensagem)
                End If
            ElseIf tipo = 8 Then
                '--Nota de Notificacao Integrada
                ano_nota = "20" & Mid(barra, 11, 2)
                ' ano_nota is "20" followed by characters 11-12, and nosso_nota is characters
                ' 7-10. If positions 7-12 read "004299", this gives nosso_nota 42 and ano_nota
                ' 2099.
                nosso_nota = Mid(barra, 7, 4)
                ' Year and number go to the notification importer separately, and an empty reply
                ' counts as settled.
                mensagem = objBaixaNotificacao.Importar(id_header, idd, ano_nota, nosso_nota, pagamento, credito, valor_pago, cod_banco)
                If mensagem = "" Then
                    GravarDetalhes(idd, "Sim", "Baixa Tipo: NOTIFICACAO")
                Else
                    GravarDetalhes(idd, "Não", mensagem)
                End If
            Else
                '-- Grava baixa DAU
                mensagem = BuscaPagamento(barras, pagamento, credito, cod_banco, "", 0, id_header, valor_pago, "", 0)

                ' BuscaPagamento runs first with the full numeric barcode. Any text it returns
                ' stops the line before objBaixa.Importar is tried, and that text is stored as the
                ' reason.
                If mensagem = "" Then
                    ' Here Importar signals failure with a message starting with "Erro". Any other
                    ' text, including an empty one, counts as settled and is stored as the detail
                    ' message.
                    mensagem = objBaixa.Importar(barras, pagamento, credito, valor_pago, cod_banco, wvalor_original, "", "", 3, "")
                    If (Mid(mensagem, 1, 4) = "Erro") Then
                        GravarDetalhes(idd, "Não", mensagem)
                    Else
                        GravarDetalhes(idd, "Sim", mensagem)
                    End If
                Else
                    GravarDetalhes(idd, "Não", mensagem)
                End If
            End If
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Records a debit or credit control entry at most once per combination of file sequence, nosso
    ''' numero, payment date and credit date. A new entry may lead to DuplicaPagamento when credit
    ''' generation is enabled for the system and the entry's due date falls in its window. Returns
    ''' "" on success, DuplicaPagamento's message when that fails, or "Erro" on any exception.
    ''' </summary>
    Public Function GravarDebitoCredito(ByVal wid_header As Double, ByVal seq_arquivo As Integer, ByVal credito_debito As String, _
                                        ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, _
                                        ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal nossonumero As Double, ByVal vencimento_original As Date, _
                                        ByVal pagamento As Date, ByVal credito As Date, ByVal valor_original As Decimal, ByVal valor_pago As Decimal, _
                                        ByVal valor_diferenca As Decimal, ByVal observacao As String, ByVal id_banco As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim gravar As Integer
            ' This count decides whether the insert below is built at all.
            cmd.CommandText = "Select count(*) from tb_controle_debito_credito WHERE seq_arquivo = @wseq_arquivo and nossonumero=@wnossonumero and pagamento=@wpagamento and credito=@wcredito"
            cmd.Parameters.Add("@wseq_arquivo", SqlDbType.Int).Value = seq_arquivo
            cmd.Parameters.Add("@wnossonumero", SqlDbType.BigInt).Value = nossonumero
            cmd.Parameters.Add("@wpagamento", SqlDbType.Date).Value = pagamento
            cmd.Parameters.Add("@wcredito", SqlDbType.Date).Value = credito

            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' ExecuteScalar returns the count inside an Object, and the assignment converts it to
            ' Integer.
            gravar = cmd.ExecuteScalar()
            conn.Close()


            If gravar = 0 Then
                ' The header id goes into id_header_importa through the @arquivo parameter.
                ' data_operacao takes the current time and usuario takes the global WkCodUsuario.
                ' The new parameters are added to the same command that already holds the four
                ' count parameters.
                cmd.CommandText = "INSERT INTO tb_controle_debito_credito (id_header_importa,seq_arquivo,credito_debito,data_operacao," & _
                                    "usuario,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida," & _
                                    "nossonumero,vencimento_original,pagamento,credito,valor_original,valor_pago,valor_diferenca,observacao) VALUES " & _
                                    "(@arquivo,@seq_arquivo,@credito_debito,@data_operacao,@usuario,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida," & _
                                    "@nossonumero,@vencimento_original,@pagamento,@credito,@valor_original,@valor_pago,@valor_diferenca,@observacao)"
                cmd.Parameters.Add("@arquivo", SqlDbType.BigInt).Value = wid_header
                cmd.Parameters.Add("@seq_arquivo", SqlDbType.Int).Value = seq_arquivo
                cmd.Parameters.Add("@credito_debito", SqlDbType.VarChar, 1).Value = credito_debito
                cmd.Parameters.Add("@data_operacao", SqlDbType.DateTime).Value = Now
                cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cmd.Parameters.Add("@nossonumero", SqlDbType.VarChar, 50).Value = nossonumero
                cmd.Parameters.Add("@vencimento_original", SqlDbType.Date).Value = vencimento_original
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                cmd.Parameters.Add("@credito", SqlDbType.Date).Value = credito
                cmd.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
                cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
                cmd.Parameters.Add("@valor_diferenca", SqlDbType.Decimal).Value = valor_diferenca
                cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 150).Value = observacao
            End If

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' When gravar is 0, this executes the INSERT built above.
            cmd.ExecuteNonQuery()
            conn.Close()

            ' Only a newly inserted entry can create a duplicate payment, so processing the same
            ' file line again does not make a second copy.
            If gravar = 0 Then
                Dim ws As New ArrayList
                ' GerarCredito returns a list read by position: item 0 equal to "S" enables
                ' generation, and items 1 and 2 bound an inclusive due-date window. An entry due
                ' on either boundary day is duplicated; one due a day past the upper bound is not.
                ws = objGeral.GerarCredito(sistema)
                If ws(0) = "S" Then
                    Dim wdata_de As Date = ws(1)
                    Dim wdata_ate As Date = ws(2)
                    If (vencimento_original >= wdata_de And vencimento_original <= wdata_ate) Then
                        Dim wretorno As String = DuplicaPagamento(contribuinte, sistema, seqsistema, ano, mes, _
                                         parcela, cddivida, cdsubdivida, valor_original, _
                                         vencimento_original, valor_pago, pagamento, credito, id_banco)
                        ' Only a non-empty message is returned here; an empty reply falls through
                        ' to "".
                        If wretorno <> "" Then
                            Return wretorno
                        End If
                    End If
                End If

            End If
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Copies an already paid financial record under the next free cdsubdivida, marked
    ''' pagto_duplicado 'S' and given a fresh nosso numero, then copies its tribute details. Returns
    ''' "" on success, Importar's message when settlement reports one, or "Erro" on any exception.
    ''' </summary>
    Public Function DuplicaPagamento(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, _
                                     ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, _
                                     ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, _
                                     ByVal vencimento As Date, ByVal valor_pago As Decimal, ByVal pagamento As Date, _
                                     ByVal credito As Date, ByVal id_banco_baixa As Integer)
        Try
            Dim registro As Integer
            Dim nosssonumero As Double = 0
            ' Probes cdsubdivida values upward until one has no row for the same key. The
            ' increment happens before each probe, so the value passed in is never reused.
            ' Example: called with 0 while subdivisions 1 and 2 exist, the probes of 1 and 2 find
            ' rows and 3 is free, so the copy gets 3.
            Do
                'Inserir o registro na Tabela do Cadastro Financeiro
1:
                Dim cmd As New SqlCommand("", conn)
                cdsubdivida = cdsubdivida + 1
                cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where contribuinte=@contribuinte " & _
                "and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela " & _
                "and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
                cmd.Parameters.Add("contribuinte", SqlDbType.BigInt).Value = contribuinte
                cmd.Parameters.Add("sistema", SqlDbType.BigInt).Value = sistema
                cmd.Parameters.Add("seqsistema", SqlDbType.BigInt).Value = seqsistema
                cmd.Parameters.Add("ano", SqlDbType.BigInt).Value = ano
                cmd.Parameters.Add("mes", SqlDbType.BigInt).Value = mes
                cmd.Parameters.Add("parcela", SqlDbType.BigInt).Value = parcela
                cmd.Parameters.Add("cddivida", SqlDbType.BigInt).Value = cddivida
                cmd.Parameters.Add("cdsubdivida", SqlDbType.BigInt).Value = cdsubdivida
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                registro = cmd.ExecuteScalar()
                conn.Close()
                cmd = Nothing
                ' The loop ends on the first count of zero, and registro is reset before the next
                ' probe.
                If Not (registro > 0) Then
                    Exit Do
                End If
                registro = 0
            Loop

            ' The new nosso numero comes from objGeral and is registered with GravarTbNossoNumero
            ' before the rows that carry it are inserted.
            nosssonumero = objGeral.BuscaNossoNumero()

            objGeral.GravarTbNossoNumero(contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, nosssonumero)

            Dim cmd2 As New SqlCommand("", conn)
            'Inserindo Novas Partes nos detalhes
            cmd2.CommandText = "INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida" & _
            ",valor,vencimento,pagto_duplicado,nossonumero) select  contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida," & _
            "@novo_cdsubdivida,valor,vencimento,'S',@novo_nossonumero from tb_cadastro_financeiro where  contribuinte=@contribuinte and sistema=@sistema " & _
            "and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela " & _
            "and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            ' The INSERT ... SELECT copies the row whose cdsubdivida is one below the new value,
            ' which is the last one found occupied. In the example, row 2 becomes row 3; if the
            ' first probe was already free, the row passed in is the source. If no source row
            ' matches, nothing is inserted and no error is raised.
            cmd2.Parameters.Add("@novo_cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd2.Parameters.Add("@novo_nossonumero", SqlDbType.BigInt).Value = nosssonumero
            cmd2.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida - 1
            cmd2.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd2.ExecuteNonQuery()
            conn.Close()
            cmd2 = Nothing
            'Fim

            'Inserir detalhes
            Dim cmd3 As New SqlCommand("", conn)

            ' The tributo detail lines of the same source subdivision are copied under the new
            ' cdsubdivida. This table has no contribuinte column, so the filter uses only the
            ' remaining key columns.
            cmd3.CommandText = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo" & _
            ",valor,vencimento) select  sistema,seqsistema,ano,mes,parcela,cddivida," & _
            "@novo_cdsubdivida,tributo,valor,vencimento from tb_cadastro_financeiro_seq where sistema=@sistema " & _
            "and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela " & _
            "and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmd3.Parameters.Add("@novo_cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd3.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd3.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd3.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd3.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd3.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd3.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd3.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida - 1
            cmd3.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd3.ExecuteNonQuery()
            conn.Close()
            cmd3 = Nothing

            ' Settles the new copy, using its nosso numero as the barcode and the second payment's
            ' amount and dates. When Importar reports an error, its text is returned.
            Dim wmensagem As String = objBaixa.Importar(nosssonumero, pagamento, credito, valor_pago, id_banco_baixa, valor, "", vencimento, 3, "") ' 3 e a seq da fila_arquivo
            If wmensagem <> "" Then
                Return wmensagem
            End If

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
