Imports System.Threading
Imports DevExpress.XtraSplashScreen

Partial Public Class FrmAguaArquivoTexto
    Inherits Form

    ''' <summary>
    ''' Returns an ArrayList with one "E" record per row of tb_lig. Any exception inside the loop
    ''' discards every record built so far.
    ''' </summary>
    Function GerarStringE(tb_lig As DataTable, cmbLeiturista As ComboBox, exercicio As Integer, mes As Integer, sequencia_entrega_param As Boolean, wvencimento_opc As Boolean) As Object
        ' DoEvents and the short sleep let the wait form repaint, since the work runs on the UI
        ' thread.
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha E")
        Thread.Sleep(100)

        Dim dbAgua As New dbImpressao_Agua
        Dim sb As New ArrayList

        'Parametros cadastro minimo
        Dim dbParam As DataTable = objArquivoTexto.BuscarParametrosCadMinimoAgua(exercicio)
        ' This runs before the Try, so a year with no parameter row raises to the caller instead
        ' of returning an empty list. The value is padded to 12 here, but dots are stripped later,
        ' so the written width can shrink.
        Dim wvalorExpediente As String = dbParam.Rows(0).Item("valor_expediente").ToString.PadLeft(12, "0")

        ' These four sit outside the row loop. They are cleared for each row and only assigned
        ' when the column is not null.
        Dim wrota = 0
        Dim wsetor = 0
        Dim wsequencia = 0
        Dim wdescrdocto As String = ""
        Dim mgeral As String = txtMensagem1.Text.Replace(vbCr, "").Replace(vbLf, "")

        Try

            For Each dr As DataRow In tb_lig.Rows
                ' User input is processed between rows while the file is being built.
                Application.DoEvents()

                Dim wconsumom12 As Integer = 0
                ' These are high sentinels for minimum tracking. They are reset to 0 when there
                ' are no past readings, and the lowest consumption is also reset to 0 when every
                ' past consumption is negative.
                Dim wconsumom11 As Integer = 99999999
                Dim west__m5 As Integer = 0
                Dim west_m11 As Integer = 999999
                Dim west_m12 As Integer = 0
                Dim wconsumo_21 As Integer = 0
                Dim wconsumo_m7 As Integer = 0
                Dim wconsumo_m7_m1 As Integer = 0
                Dim west__m7 As String = "00000000"
                Dim west_data As String = "          "
                Dim wvenc_opc As String = ""

                Dim vencimento, wvencimento As Date
                Dim wdebitoatual As String = "00000.00"


                Dim WAtrasada As Integer = dbAgua.ContarAtrasada(dr("cadastro"), Date.Now.Date)

                wrota = 0
                wsetor = 0
                wsequencia = 0
                wdescrdocto = ""

                If Not IsDBNull(dr.Item("rota")) Then
                    wrota = dr.Item("rota")
                End If

                If Not IsDBNull(dr.Item("sequencia")) Then
                    wsequencia = dr.Item("sequencia")
                End If

                If Not IsDBNull(dr.Item("sequencia_entrega")) Then
                    wsetor = dr.Item("sequencia_entrega")
                End If

                If Not IsDBNull(dr.Item("documento")) Then
                    wdescrdocto = dr.Item("documento")
                End If


                '1. Buscar Leituras Anteriores -161/162
                Dim dblat As DataTable = objArquivoTexto.BuscarParametrosLeiturasAnteriores(dr("cadastro"), exercicio, mes)
                If dblat.Rows.Count > 0 Then
                    For i As Integer = 0 To dblat.Rows.Count - 1
                        Dim r As DataRow = dblat.Rows(i)
                        Application.DoEvents()

                        ' Negative consumption counts as zero in the sum and still adds to the row
                        ' count, but it is skipped for the minimum. For example, 10, -5 and 20
                        ' give a sum of 30 over 3 rows and an average of 10.
                        wconsumom12 = r("consumo")
                        If wconsumom12 < 0 Then wconsumom12 = 0
                        If r("consumo") >= 0 And r("consumo") < wconsumom11 Then
                            wconsumom11 = r("consumo")
                        End If

                        If r("consumo") > 0 And r("consumo") > west__m5 Then
                            west__m5 = r("consumo")
                        End If

                        'leitura mais baixa
                        If r("leitura") >= 0 And r("leitura") < west_m11 Then
                            west_m11 = r("leitura")
                        End If

                        'leitura mais alta
                        If r("leitura") > 0 And r("leitura") > west_m12 Then
                            west_m12 = r("leitura")
                        End If

                        wconsumo_21 = wconsumo_21 + wconsumom12
                        wconsumo_m7_m1 = wconsumo_m7_m1 + 1

                    Next
                    If wconsumom11 = 99999999 Then wconsumom11 = 0
                    Try
                        ' Assigning the Double quotient to an Integer rounds half to even, so 25/2
                        ' gives 12 and 27/2 gives 14. The count is at least 1 inside this branch.
                        wconsumo_m7 = (wconsumo_21 / wconsumo_m7_m1)
                    Catch ex As Exception

                    End Try
                    ' The first returned row is taken as the previous reading and date, so the row
                    ' order from the query decides this field.
                    west__m7 = dblat.Rows(0)("leitura").ToString.PadLeft(8, "0")

                    If Not IsDBNull(dblat.Rows(0)("dataleitura")) Then
                        west_data = dblat.Rows(0)("dataleitura")
                    Else
                        west_data = "".PadRight(10, " ")
                    End If

                Else
                    wconsumom11 = 0
                    west_m11 = 0
                End If

                'possui vencimento diferenciado para o certificado cod barras?
                Dim c_barras As String
                c_barras = GerarCodigoBarras(CmbArrecadacao.SelectedValue)

                ' The padding is lost when the value is stored in an Integer. Each place it is
                ' written applies its own width (17, 20 or 25).
                Dim nossonumeros As Integer = objGeral.BuscaNossoNumero.ToString.PadLeft(20, "0")

                ' When the caller passes True, the per-connection due day is ignored and every
                ' record uses the form's due date.
                If wvencimento_opc = False Then
                    'Buscar vencimento diferenciado na ligação
                    If Not IsDBNull(dr.Item("vencimento_opc")) Then
                        '30/06/2016 - Gravar apenas o primeiro dia do mes e nao o dia que se deseja o vencimento
                        wvenc_opc = dr.Item("vencimento_opc")
                    End If
                End If

                '23/11/2016 - Verificar se a nova data e maior do que a do vencimento
                vencimento = txtVencimento.Value

                If wvenc_opc <> "" And wvenc_opc <> "0" Then
                    'DIA 16/11/2009
                    If Len(wvenc_opc) = 1 Then
                        wvenc_opc = "0" & wvenc_opc
                    End If

                    'Pegar o ano e mes da data do sistema, pois esta contida no arquivo de configuracao
                    wvenc_opc = wvenc_opc & Mid(vencimento, 3, 8)

                    'Condicao para ver se a data é valida 
                    If IsDate(wvenc_opc) = True Then
                        vencimento = wvenc_opc
                        ' A chosen day earlier than the form's due date moves to the next month,
                        ' e.g. day 10 against 20/03/2024 gives 10/04/2024.
                        If vencimento < txtVencimento.Value Then
                            vencimento = vencimento.AddMonths(1)
                        End If
                    End If
                    wvencimento = vencimento.ToString("dd/MM/yyyy")
                Else
                    wvencimento = txtVencimento.Value.Date
                End If

                Dim wnossonumero As String = objGeral.GravarTbNossoNumero(dr("contribuinte"), 1, dr("cadastro"), txtExercicio.Text, _
                    txtMes.Text, 1, 0, 0, 0, wvencimento, nossonumeros)

                Dim wcodigobarras As String = ""
                ' Builds yyyyMMdd from the due date registered above, so 05/03/2024 gives "20240305".
                wcodigobarras = wvencimento.ToString("yyyyMMdd")

                'nao imprimir a parcela caso tenha ocorrido erro na montagem do nosso numero
                If wnossonumero <> "Erro" Then
                    ' The barcode is the prefix, the 8-digit date, the 17-digit number and 6
                    ' spaces. If registration returned "Erro", only the prefix is kept, and it is
                    ' padded to 50 later.
                    c_barras += wcodigobarras + nossonumeros.ToString.PadLeft(17, "0")
                    c_barras += "".PadLeft(6, " ")
                End If

                '*********** Segundo registro: "E" ***************

                Dim wlogradouro As String = ""
                If Not IsDBNull(dr.Item("logradouro")) Then
                    If dr.Item("logradouro") <> "" Then wlogradouro = RemoveUnicode(RemoveAcentos(dr.Item("logradouro")))
                End If

                Dim wcomplemento As String = ""
                If Not IsDBNull(dr.Item("complemento")) Then
                    If dr.Item("complemento") <> "" Then wcomplemento = RemoveUnicode(RemoveAcentos(dr.Item("complemento")))
                End If

                Dim wbairro As String = ""
                If Not IsDBNull(dr.Item("bairro")) Then
                    If dr.Item("bairro") <> "" Then wbairro = RemoveUnicode(RemoveAcentos(dr.Item("bairro")))
                End If

                Dim wenderecoe As String = ""
                ' Each delivery field falls back to the service address when it is null or empty.
                If Not IsDBNull(dr.Item("endereco_entrega")) Then
                    If dr.Item("endereco_entrega") <> "" Then
                        wenderecoe = RemoveUnicode(RemoveAcentos(dr.Item("endereco_entrega")))
                    Else
                        wenderecoe = wlogradouro
                    End If
                Else
                    wenderecoe = wlogradouro
                End If

                Dim wcomplementoe As String = ""
                If Not IsDBNull(dr.Item("complemento_entrega")) Then
                    If dr.Item("complemento_entrega") <> "" Then
                        wcomplementoe = RemoveUnicode(RemoveAcentos(dr.Item("complemento_entrega")))
                    Else
                        wcomplementoe = wcomplemento
                    End If
                Else
                    wcomplementoe = wcomplemento
                End If

                Dim wbairroe As String = ""
                If Not IsDBNull(dr.Item("bairro_entrega")) Then
                    If dr.Item("bairro_entrega") <> "" Then
                        wbairroe = RemoveUnicode(RemoveAcentos(dr.Item("bairro_entrega")))
                    Else
                        wbairroe = wbairro
                    End If
                Else
                    wbairroe = wbairro
                End If


                Dim wnumeroe As String = ""
                If Not IsDBNull(dr.Item("numero_entrega")) Then
                    If dr.Item("numero_entrega") <> "" Then
                        wnumeroe = RemoveUnicode(RemoveAcentos(dr.Item("numero_entrega")))
                    Else
                        wnumeroe = dr.Item("numero").ToString
                    End If
                Else
                    wnumeroe = dr.Item("numero").ToString
                End If


                '*******************************************************************************************************
                '12/04/2013 Novo layout - usar setor da ligacao como sequencia de leituraentrega
                'Montar a linha E
                Dim str As String = ""
                str = "E" ' cp_tipoLinha

                ' PadLeft and PadRight never truncate, so an over-long value in any field not
                ' wrapped in Mid shifts every later field of the fixed-width record.
                str += dr("cadastro").ToString.PadLeft(9, "0").PadRight(25, " ") 'cp_sequenciaEntrega 23a 34
                str += "00"
                ' When the parameter is True, the setor and rota fields are zero-filled.
                If sequencia_entrega_param = True Then 'se sequencia de entrega = 0, cod rota e cod setor ficam zerados
                    str += "00000"
                    str += "00000"
                Else
                    str += Convert.ToString(dr.Item("setor")).PadLeft(5, "0")
                    str += Convert.ToString(wrota).PadLeft(5, "0")
                End If
                str += Convert.ToString(wsequencia).PadLeft(6, "0")

                Dim nome_utilizado As String = RemoveUnicode(RemoveAcentos(CStr(dr.Item("nome"))).Replace("?", ""))
                ' Padding and then Mid makes the name exactly 40 characters.
                str += RemoveUnicode(RemoveAcentos(Mid(nome_utilizado.Replace("?", "").PadRight(40, " "), 1, 40))).ToUpper
                str += wdescrdocto.PadRight(25, " ") 'cp_documento
                str += RemoveUnicode(RemoveAcentos(Mid(dr.Item("compromissario").ToString.PadRight(40, " "), 1, 40))).ToUpper
                str += Mid(wlogradouro.PadRight(40, " "), 1, 40).ToUpper
                str += dr.Item("numero").ToString.PadRight(6, " ") 'cp_numero
                str += Mid(wcomplemento.PadRight(20, " "), 1, 20).ToUpper 'Novo lay-out tamanho de campo foi reduzido para 20
                str += Mid(wbairro.PadRight(40, " "), 1, 40).ToUpper
                str += RemoveAcentos(Mid(dr.Item("Cidade").ToString.PadRight(40, " "), 1, 40)).ToUpper
                str += dr.Item("UF").ToString.PadRight(2, " ").ToUpper
                str += dr.Item("cep").ToString.PadRight(10, " ") 'cp_cep
                str += Mid(wenderecoe.PadRight(40, " "), 1, 40).ToUpper
                str += wnumeroe.PadRight(6, " ") 'cp_numeroe
                str += Mid(wcomplementoe.PadRight(20, " "), 1, 20).ToUpper 'Novo lay-out tamanho de campo foi reduzido para 20
                str += Mid(wbairroe.PadRight(40, " "), 1, 40).ToUpper
                str += RemoveAcentos(Mid(dr.Item("cidade_entrega").ToString.PadRight(40, " "), 1, 40)).ToUpper
                str += dr.Item("uf_entrega").ToString.PadRight(2, " ").ToUpper
                str += dr.Item("cep_entrega").ToString.PadRight(10, " ") 'cp_cepe
                str += "N" 'nao usar ficha capada

                Dim categoria_cod As String
                If dr.Item("cadastro") = 544 Then
                    categoria_cod = ""
                End If

                If Not IsDBNull(dr.Item("categoria_cod")) Then
                    ' The numeric code is checked before the description in each branch. With Or,
                    ' both sides are evaluated, so categoria_desc is read every time. Codes 5 and
                    ' 6 give "02", except code 6 for firm 16, which gives "06"; anything else
                    ' gives "00".
                    If dr.Item("categoria_cod") = 0 Or dr.Item("categoria_desc").ToString.ToUpper = "RESIDENCIAL" Then
                        str += "01" 'Categoria Cod 01 --> Residencial
                    ElseIf dr.Item("categoria_cod") = 1 Or dr.Item("categoria_desc").ToString.ToUpper = "COMERCIAL" Then
                        str += "02" 'Categoria Cod 02 --> Comercial
                    ElseIf dr.Item("categoria_cod") = 2 Or dr.Item("categoria_desc").ToString.ToUpper = "INDUSTRIAL" Then
                        str += "03" 'Categoria Cod 03 --> Industrial
                    ElseIf dr.Item("categoria_cod") = 6 Or dr.Item("categoria_cod") = 5 Or dr.Item("categoria_desc").ToString.ToUpper = "PÚBLICA" Then
                        If CadSis.WkCodFirma = 16 And dr.Item("categoria_cod") = 6 Then
                            str += "06" 'Equivalente a pública
                        Else
                            str += "02" 'Pública ou Comercial
                        End If
                    Else
                        str += "00" ' cp_categoriaCod
                    End If
                Else
                    str += "00" ' cp_categoriaCod
                End If
                str += RemoveAcentos(Mid(dr.Item("categoria_desc").ToString.PadRight(30, " ").ToUpper, 1, 30)).ToUpper
                str += Mid(dr.Item("categoria_desc").ToString, 1, 3).ToString.PadRight(10, " ").ToUpper
                str += "001" 'cp_qtdeEconomia
                str += "Consumo Medido".PadRight(30, " ").ToUpper
                ' These are exact text matches. Any other TipoServico value writes "N" for both
                ' water and sewage.
                If dr.Item("TipoServico") = "01 - Água" Or
                   dr.Item("TipoServico") = "02 - Água e Esgoto" Then
                    str += "S" 'sistema  de agua
                Else
                    str += "N" 'sistema  de agua
                End If
                If dr.Item("TipoServico") = "03 - Esgoto" Or
                   dr.Item("TipoServico") = "02 - Água e Esgoto" Then
                    str += "S" 'sistema  de esgoto
                Else
                    str += "N" 'sistema  de esgoto
                End If
                str += "001" 'Quantidade de Pontos
                str += "0".PadLeft(8, "0") 'Quantidade de Torneiras
                str += "0".PadLeft(8, "0") 'Quantidade de Vasos
                str += "0".PadLeft(8, "0") 'Quantidade de Bidets
                str += "0".PadLeft(8, "0") 'Quantidade de Chuveiros
                str += Mid(dr.Item("numero_hidrometro").ToString.PadRight(12, " "), 1, 12)

                ' An unlisted situation falls to "DS", which means no consumption is calculated.
                Select Case dr.Item("situacao")
                    Case "0 - Funcionando"
                        str += "LG" 'Não há troca de hidrometro significativa
                    Case "1 - Lacrado"
                        str += "CR" 'corte de ramal
                    Case "2 - Esgoto"
                        str += "LG" 'Não há troca de hidrometro significativa
                    Case "3 - Desligado"
                        str += "DS" 'Indica que o hidrometro foi desligado. Neste Caso, nenhum consumo devera ser calculado            
                    Case "4 - Func. Sem Hidrometro"
                        str += "LG" 'Não há troca de hidrometro significativa
                    Case "5 - Corte de Lacre"
                        str += "CR" 'corte de ramal
                    Case "6 - Excluída"
                        str += "DS" 'Indica que o hidrometro foi desligado. Neste Caso, nenhum consumo devera ser calculado            
                    Case "7 - Hidr. Parado"
                        str += "DS" 'Indica que o hidrometro foi desligado. Neste Caso, nenhum consumo devera ser calculado            
                    Case Else
                        str += "DS"
                End Select

                str += "04" 'Causa do Estouro de Consumo
                str += "".PadRight(100, " ") 'Observacao 1
                str += "".PadRight(100, " ") 'Observacao 2
                str += "".PadRight(100, " ") 'Observacao 3
                str += "".PadRight(10, " ") 'codigo do imovel

                '02/12/2013 Incluir matricula do leiturista
                str += cmbLeiturista.SelectedValue.ToString.PadRight(10, " ")

                ' Reads the second column of the row bound to the selected reader.
                str += RemoveUnicode(RemoveAcentos(Mid(cmbLeiturista.SelectedItem.Row.Item(1).ToString.PadRight(30, " "), 1, 30))).ToUpper 'leiturista
                ' The format gives at least 7 digits and the pad brings it to 8, so 45 becomes
                ' "00000045". Values over 8 digits widen the field.
                str += wconsumom11.ToString("#0000000").PadLeft(8, "0") 'Consumo mais baixo m-12...m-1
                str += west__m5.ToString("#0000000").PadLeft(8, "0") 'Consumo mais alto m-12...m-1
                str += "".PadLeft(8, "0") 'cp_wconsumo_m5
                str += "".PadLeft(8, "0") 'cp_west__m4
                str += "".PadLeft(8, "0") 'cp_wconsumo_m3
                str += "".PadLeft(8, "0") 'cp_west__m3
                str += "".PadLeft(8, "0") 'cp_west__m2
                str += "".PadLeft(8, "0") 'cp_wconsumo_m2
                str += wconsumo_m7.ToString("#0000000").PadLeft(8, "0") 'Media de Consumo
                str += west__m7 'cp_west__m1
                str += "".PadLeft(8, " ") 'cp_west__m6
                str += "".PadLeft(4, " ") 'cp_west__m6
                str += "".PadRight(14, " ") 'Sequencia/ matricula da ligacao para debito automatico

                If Not IsDBNull(dr.Item("debito_automatico")) Then
                    If dr.Item("debito_automatico") = "Sim" Then
                        str += "S"
                    Else
                        str += "N"
                    End If
                Else
                    str += "N"
                End If

                'Código do Banco para debito automatico
                If Not IsDBNull(dr.Item("banco")) Then
                    If dr.Item("banco") <> "" Then
                        ' Keeps the last 3 characters after padding to at least 3, so "0341" gives
                        ' "341" and "1" gives "1  ".
                        str += Mid(dr.Item("banco").PadRight(3, " "), dr.Item("banco").PadRight(3, " ").ToString.Length - 2, 3)
                    Else
                        str += "".PadRight(3, " ")
                    End If
                Else
                    str += "".PadRight(3, " ")
                End If

                'Número da Agência para debito automatico
                If Not IsDBNull(dr.Item("agencia_debito")) Then
                    ' Agency and account are written only when banco is non-empty. Like the bank
                    ' code, they keep their last 8 or 14 characters.
                    If dr.Item("banco").ToString <> "" Then
                        str += Mid(dr.Item("agencia_debito").PadRight(8, " "), dr.Item("agencia_debito").PadRight(8, " ").ToString.Length - 7, 8)
                    Else
                        str += "".PadRight(8, " ")
                    End If
                Else
                    str += "".PadRight(8, " ")
                End If

                'Número da Conta Bancária para debito automatico
                If Not IsDBNull(dr.Item("numero_conta")) Then
                    If dr.Item("banco").ToString <> "" Then
                        str += Mid(dr.Item("numero_conta").PadRight(14, " "), dr.Item("numero_conta").PadRight(14, " ").ToString.Length - 13, 14)
                    Else
                        str += "".PadRight(14, " ")
                    End If
                Else
                    str += "".PadRight(14, " ")
                End If

                str += nossonumeros.ToString().PadLeft(20, "0") 'Nosso numero
                str += c_barras.PadRight(50, " ")
                str += wvencimento.ToString("dd/MM/yyyy").PadRight(10, " ")  'Data Vencimento Usu

                ' This is written without padding: 7 characters for a 4-digit year.
                str += txtMes.Text.PadLeft(2, "0") & "/" & txtExercicio.Text ' Mes Referencia
                str += txtProxLeitura.Value.ToString("dd/MM/yyyy").PadRight(10, " ") 'Data Vencimento Emissao
                str += "".PadRight(10, " ")      'Data Prevista da Proxima Leitura
                str += "".PadLeft(10, "0")      'codigo de barra de controle dos Correios
                str += "".PadLeft(10, "0")      'registro dos Correios
                str += "".PadLeft(3, "0")      'Secretaria do Estado da Fazenda
                str += "".PadLeft(3, "0")      'Ente Tributante
                str += "".PadRight(2, " ")      'Reservado
                ' A null date writes "01/01/1900". Other dates follow the machine's short date
                ' format.
                If IsDBNull(dr.Item("data_cadastro")) Then
                    str += "01/01/1900"           'Data Cadastro
                Else
                    str += FormatDateTime(dr.Item("data_cadastro"), DateFormat.ShortDate).ToString.PadRight(10, " ")
                End If


                str += "".PadLeft(6, "0")       'Nota Fiscal – Serviços de Comunicação
                str += "".PadLeft(3, "0")     ' COD Reservado 1
                str += "".PadLeft(3, "0")     ' Reservado 2
                str += "".PadLeft(3, "0")     ' Reservado 3
                str += "".PadLeft(3, "0")     ' Reservado 4
                ' Dots are removed and the decimal comma becomes a dot after the padding, e.g.
                ' "1.234,56" padded to "00001.234,56" is written as "00001234.56", 11 characters.
                str += wvalorExpediente.Replace(".", "").Replace(",", ".") 'Valor Expediente
                ' Line breaks were removed from the message when the method started so the record
                ' stays on one line. A message longer than 256 characters is not cut.
                str += RemoveUnicode(RemoveAcentos(mgeral.PadRight(256, " "))).ToUpper
                str += west_data

                '07/03/2015
                'Se consta alguma parcela em aberto desconto não pode ser concecido
                If WAtrasada > 0 Then
                    ' The count is of overdue items as of today, not as of the due date. It is
                    ' shown with two digits, e.g. 3 gives "03".
                    str += ("CONSTA(M) " + WAtrasada.ToString("00") + " DEBITO(S) ANTERIOR(ES)").PadRight(256, " ")
                Else
                    str += "".PadRight(256, " ")
                End If

                str += "S"
                str += "".PadRight(15, " ") 'códigos de barras previstos
                str += "S" ' - enviar código de barra para leituraentrega
                str += "S" ' Permitir que valores sejam padronizados
                str += "N" ' não imprimir cupom fiscal
                '12/04/2013 Não imprimir cupom fiscal
                str = str + dr.Item("setor").ToString.PadLeft(5, "0") & "/" & wrota.ToString.PadLeft(5, "0") & "/" & wsequencia.ToString.PadLeft(6, "0") 'cod da rota, setor e sequencia de leitura
                str = str + dr.Item("setor").ToString.PadLeft(5, "0") & "/" & wrota.ToString.PadLeft(5, "0") & "/" & wsetor.ToString.PadLeft(6, "0") ' REFERÊNCIA ARRUMAÇÃO
                ' Firm 22 always writes zero credit. Otherwise the comma becomes a dot and the
                ' value is padded to 8, e.g. "123,45" gives "00123.45".
                If CadSis.WkCodFirma <> 22 Then
                    wdebitoatual = objArquivoTexto.BuscarDebitoCreditoJtdr("C"c, 1, dr.Item("cadastro"))
                    Dim wcreditoatual As String = wdebitoatual.Replace(",", ".").PadLeft(8, "0")
                    str += wdebitoatual.Replace(",", ".").PadLeft(8, "0")
                Else
                    str += "00000.00"
                End If
                str += "00000.00" 'Valor Parcela
                str += (txtMes.Text.PadLeft(2, "0") & "/" & txtExercicio.Text).PadRight(10, " ") 'Mes Referencia
                str += "".PadRight(512, " ") 'Informacao Campanha
                str += "N" 'Não Usar
                str += "".PadRight(70, " ") 'Nome Emitente 131
                str += "".PadRight(10, " ") 'Data Faturamento
                str += "".PadRight(10, " ") 'Data Next Faturamento
                str += "".PadRight(70, " ") 'Local Emissao
                str += "".PadRight(21, " ") 'Inscricao Cadastral
                str += "".PadRight(10, " ") 'Reservado 269
                str += "".PadRight(10, " ") 'Reservado 274
                str += "".PadRight(10, " ") 'Reservado 279
                str += "".PadRight(10, " ") 'Reservado 214
                str += "".PadRight(10, " ") 'Reservado 219
                str += "".PadRight(10, " ") 'Reservado 224
                str += "".PadRight(10, " ") 'Reservado 229
                str += "".PadLeft(8, "0")
                If Not IsDBNull(dr.Item("data_instalacao_hidrometro")) Then
                    str += Convert.ToDateTime(dr.Item("data_instalacao_hidrometro")).ToString("dd/MM/yyyy")
                Else
                    str += "".PadRight(10, " ")
                End If
                str += nossonumeros.ToString.PadLeft(25, "0") 'Numero Agente Arrecadador
                str += "N" 'Imprimir Ficha Concessionaria

                ' This second pass also covers fixed texts and columns that were not cleaned
                ' above.
                str = RemoveAcentos(str)
                sb.Add(str)

            Next


        Catch ex As Exception
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha E")
            Thread.Sleep(100)

            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Thread.Sleep(1000)
            ' Partial output is dropped, and the caller gets an empty list after the error text
            ' has shown for one second.
            sb.Clear()
        End Try

        Return sb

    End Function
End Class
