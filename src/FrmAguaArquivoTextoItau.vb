' Builds the fixed-width text lines of record types A11, A12 and A13 for the water billing export,
' one set for each customer row of a DataTable. Each Gerar method loops over the customer rows,
' queries objArquivoTexto or dbImpressao_Agua for per-customer data, reads form controls and
' CadSis.WkCodFirma, and returns an ArrayList of strings. The A12 generators build each line
' through the Montar functions. The A11 and A12 generators report progress and errors on the wait
' form through SplashScreenManager.Default, and they call Application.DoEvents so the form keeps
' repainting during the long loops.
#Region "Imports"

Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors.Controls
Imports Stimulsoft.Report.Func
Imports System.Threading

#End Region

Partial Public Class FrmAguaArquivoTexto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one A11 line per row of dt. Each line is concatenated field by field in a fixed
    ''' order, so every field's position depends on the widths of all fields before it; resizing,
    ''' adding or removing any segment shifts everything after it. ano and mes only select the last
    ''' reading; the month and year printed in the line come from txtMes and txtExercicio.
    ''' </summary>
    Protected Function GerarStringA11(ano As String, mes As String, vencimento As DateTime, proximaLeitura As DateTime, dt As System.Data.DataTable, tipoCalculo As String, vencimento_opcional As Boolean)
        ' Holds the customer's own due day for the current row and is reset on each pass; empty
        ' means the vencimento argument is printed.
        Dim data_vcto_fatura As String = ""
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A11")

        Dim cal As DateTime


        Dim lst As New ArrayList
        Try
            For Each dr As DataRow In dt.Rows
                Application.DoEvents()

                Dim str As String = ""
                data_vcto_fatura = ""
                Dim dataLeitura As DateTime
                ' The last reading for the given year and month supplies the reading date, reading
                ' value, anomaly code and consumption; rows stays Nothing when the query returns
                ' no row, and later steps test that to write zeros.
                Dim drUlLeitura As DataTable = objArquivoTexto.BuscarParametrosUltimaLeitura(dr.Item("cadastro"), ano, mes)
                Dim rows As DataRow = Nothing
                If drUlLeitura.Rows.Count > 0 Then
                    rows = drUlLeitura.Rows.Item(0)
                    If (IsDBNull(rows.Item("dataleitura"))) Then
                        ' Without a reading date, the first of the month is used; the text is
                        ' assembled as 01/mes/ano and parsed by CDate with the current culture.
                        dataLeitura = CDate("01/" & mes & "/" & ano)
                    Else
                        dataLeitura = rows.Item("dataleitura")
                    End If

                Else
                    dataLeitura = CDate("01/" & mes & "/" & ano)
                End If

                Application.DoEvents()
                ' When vencimento_opcional is True this branch is empty and data_vcto_fatura stays
                ' empty, so the common vencimento is printed; only when it is False is the
                ' customer's vencimento_opc column read.
                If vencimento_opcional Then
                Else
                    If Not IsDBNull(dr.Item("vencimento_opc")) Then
                        data_vcto_fatura = dr.Item("vencimento_opc")
                    End If
                End If
                str &= "A11"
                ' cadastro is written twice per line, here and again in the automatic-debit slot
                ' below, both zero-padded on the left to 15.
                str &= dr.Item("cadastro").ToString.PadLeft(15, "0")
                str &= "".PadRight(4, " ")
                str &= dr.Item("setor").ToString.PadRight(3, " ")
                ' A route chosen in cmbRotaLeitura overrides every customer's rota and is
                ' zero-padded on the left, while the customer's own rota is space-padded on the
                ' right.
                If cmbRotaLeitura.Text <> "" Then
                    str &= cmbRotaLeitura.Text.PadLeft(4, "0")
                Else
                    str &= dr.Item("rota").ToString.PadRight(4, " ")
                End If
                str &= "".PadRight(3, " ")
                str &= "".PadRight(3, " ")
                str &= "".PadRight(2, " ")
                str &= "".PadRight(3, " ")
                str &= "".PadRight(2, " ")
                ' With CadSis.WkCodFirma 145 every customer gets the fixed sequence 000001 instead
                ' of the row's sequencia.
                If CadSis.WkCodFirma = 145 Then
                    str &= "000001"
                Else
                    str &= dr.Item("sequencia").ToString.PadLeft(6, "0")
                End If
                str &= dr.Item("cadastro").ToString.PadLeft(15, "0") 'DÉBITO AUTOMÁTICO NO CONTACORRENTE
                str &= " "
                ' Spaces are removed and the number is right-padded to at least 12, then Mid
                ' starts at length minus 11, which keeps the last 12 characters: a 15-character
                ' number starts at 4 and keeps characters 4 to 15, while a 7-character one is
                ' padded to 12 and kept whole.
                str &= Mid(dr.Item("numero_hidrometro").ToString().Replace(" ", "").PadRight(12, " ").ToUpper(), (dr.Item("numero_hidrometro").ToString().Replace(" ", "").PadRight(12, " ").Length() - 11), 12)
                ' The first four characters of situacao are skipped; longer text is cut to 15 and
                ' shorter text padded to 15. A value under four characters makes Substring throw,
                ' which the Catch below turns into the end of the whole loop.
                If dr.Item("situacao").ToString.Length > 19 Then
                    str &= dr.Item("situacao").ToString.Substring(4,
                                                                  15).ToUpper
                Else
                    str &= dr.Item("situacao").ToString.Substring(4,
                                                                  dr.Item("situacao").ToString.Length - 4).PadRight(15,
                                                                                                                    " "). _
                            ToUpper
                End If


                Application.DoEvents()
                ' The message box only warns; it neither skips this row nor leaves the loop.
                If IsDBNull(dr.Item("nome")) Then
                    MsgBox("Erro na geração do arquivo, contribuinte inválido! cadastro:" & dr.Item("cadastro").ToString)
                End If

                ' TipoServico is handled as a two-character code plus three separator characters,
                ' as in the '03 - Esgoto' value compared further down: the first five characters
                ' are dropped here, and the first two are written later as the service code.
                str &=
                    RemoveUnicode(
                        RemoveAcentos(dr.Item("TipoServico").ToString.Substring(5, dr.Item("TipoServico").ToString.Length - 5
                                                                                 ).PadRight(15, " ").ToUpper))

                ' For firm 145, compromissario and nome swap places: compromissario fills this
                ' first 40-character name slot and nome fills the second one below.
                If CadSis.WkCodFirma = 145 Then
                    str &=
                        RemoveUnicode(
                            RemoveAcentos(dr.Item("compromissario").ToString.PadRight(40, " ").ToUpper.Substring(0, 40)))
                Else
                    ' Text fields follow one pattern: pad to the width first so Substring(0, n)
                    ' cannot run past the end, then cut anything longer; accent and Unicode
                    ' removal run on the already cut text.
                    str &=
                        RemoveUnicode(
                            RemoveAcentos(dr.Item("nome").Replace("?", "").ToString.PadRight(40, " ").ToUpper.Substring(0,
                                                                                                                        40)))

                End If

                ' documento, numero, UF, cep and the phone numbers are only padded, never cut, so
                ' a longer value is written whole and moves every later field.
                str &= dr.Item("documento").ToString.PadRight(25, " ")


                If CadSis.WkCodFirma = 145 Then
                    str &=
                        RemoveUnicode(
                            RemoveAcentos(dr.Item("nome").Replace("?", "").ToString.PadRight(40, " ").ToUpper.Substring(0,
                                                                                                                        40)))

                Else
                    str &=
                        RemoveUnicode(
                            RemoveAcentos(dr.Item("compromissario").ToString.PadRight(40, " ").ToUpper.Substring(0, 40)))
                End If

                str &= RemoveUnicode(RemoveAcentos(dr.Item("logradouro").ToString.PadRight(40, " ").ToUpper.Substring(0, 40
                                                                                                                      )))
                str &= dr.Item("numero").ToString.PadRight(6, " ")
                str &=
                    RemoveUnicode(
                        RemoveAcentos(dr.Item("complemento").ToString.ToUpper.PadRight(15, " ").ToUpper.Substring(0, 15)))

                str &= RemoveUnicode(RemoveAcentos(dr.Item("bairro").ToString.ToUpper.PadRight(20, " ").ToUpper.Substring(0,
                                                                                                                          20
                                                                                                                          )))

                str &= RemoveUnicode(RemoveAcentos(dr.Item("Cidade").ToString.ToUpper.PadRight(20, " ").ToUpper.Substring(0,
                                                                                                                          20
                                                                                                                          )))

                str &= dr.Item("UF").ToString.ToUpper.PadRight(2, " ")
                str &= dr.Item("cep").ToString.PadRight(10, " ")
                ' Outside "Tabela Cobrança" the category comes from categoria_cod, or from the
                ' first letter of categoria_desc when the code is null, and economies and the next
                ' code slot are fixed at 001 and 000.
                If tipoCalculo <> "Tabela Cobrança" Then
                    If IsDBNull(dr.Item("categoria_cod")) Then
                        str &= ConverterCategoria(Mid(dr.Item("categoria_desc"), 1, 1))
                    Else
                        str &= ConverterCategoria(dr.Item("categoria_cod"))
                    End If
                    str &= "001"
                    str &= "000"
                Else
                    ' With "Tabela Cobrança" the category is converted from its upper-cased
                    ' description, economies default to 001 when null, and the code slot takes
                    ' categoria_cod except for firm 145, which writes 000.
                    str &= ConverterCategoriaDesc(dr.Item("categoria_desc").ToString.ToUpper)
                    If IsDBNull(dr.Item("economias")) Then
                        str &= "001"
                    Else
                        str &= dr.Item("economias").ToString.PadLeft(3, "0")
                    End If
                    If CadSis.WkCodFirma = 145 Then
                        str &= "000"
                    Else
                        str &= dr.Item("categoria_cod").ToString.PadLeft(3, "0")
                    End If
                End If

                Application.DoEvents()

                ' Four identical seven-character groups, each one index digit and two three-digit
                ' areas, are all written as zeros.
                str &= "0" ' indice de ocupação
                str &= "000" 'area construida
                str &= "000"
                str &= "0" ' indice de ocupação
                str &= "000" 'area construida
                str &= "000"
                str &= "0" ' indice de ocupação
                str &= "000" 'area construida
                str &= "000"
                str &= "0" ' indice de ocupação
                str &= "000" 'area construida
                str &= "000"
                ' The last reading is zero-padded to 8 digits; both a missing reading row and a
                ' null reading give 00000000.
                If drUlLeitura.Rows.Count > 0 Then
                    If Not IsDBNull(rows.Item("leitura")) Then
                        str &= rows.Item("leitura").ToString.PadLeft(8, "0")
                    Else
                        str &= "".PadLeft(8, "0")
                    End If
                Else
                    str &= "".PadLeft(8, "0")
                End If

                Application.DoEvents()
                ' rows Is Nothing only in the empty-query case above, so anomaly and consumption
                ' fall back to zeros only then; a reading row with null columns still reaches the
                ' Else branches.
                If rows Is Nothing Then
                    str &= "".PadLeft(4, "0") 'anormalidade
                Else
                    str &= rows.Item("codigo_anormalidade").ToString.PadLeft(4, "0")
                End If

                Application.DoEvents()
                ' Firm 13 writes a minimum measurement of 00010; every other firm writes 00000.
                If CadSis.WkCodFirma = 13 Then

                    str &= "00010" 'medição minima
                Else
                    str &= "00000" 'medição minima
                End If

                If rows Is Nothing Then
                    str &= "".PadLeft(5, "0") 'consumo ficto
                    str &= "".PadLeft(5, "0") 'consumo media
                Else
                    str &= rows.Item("consumo").ToString.PadLeft(5, "0") 'consumo ficto
                    ' The average slot gets half the consumption, rounded with Math.Round's
                    ' default banker's rounding: 15 gives 7.5, which rounds to 8, while 25 gives
                    ' 12.5, which rounds to 12.
                    str &= Math.Round(rows.Item("consumo") / 2).ToString.PadLeft(5, "0") 'consumo media
                End If

                Application.DoEvents()
                str &= "000.00" 'previsao consumo ficto
                str &= "000.00" 'previsao consumo media

                ' The first two characters of TipoServico, such as 03 from '03 - Esgoto', become
                ' the service type code.
                str &= dr.Item("TipoServico").ToString.Substring(0, 2)

                ' Only the exact text "Sim" gives S; null or any other value gives N.
                If Not IsDBNull(dr.Item("debito_automatico")) Then
                    If dr.Item("debito_automatico") = "Sim" Then
                        str &= "S"
                    Else
                        str &= "N" 'Nao é cliente de debito automatico em CC
                    End If
                Else
                    str &= "N" 'Nao é cliente de debito automatico em CC
                End If
                Application.DoEvents()
                str &= "".PadRight(15, " ") ' cpf/cgc
                str &= "1".PadRight(20, " ")
                ' The barcode is generated from the collection option selected in CmbArrecadacao,
                ' so every customer in the run gets the same value.
                str &= GerarCodigoBarras(CmbArrecadacao.SelectedValue).ToString.PadRight(50, " ")
                cal = vencimento

                ' A custom day of "0" counts as none. A one-digit day gets a leading zero, then
                ' Mid(cal, 3, 8) takes the default text of the vencimento from its first slash on,
                ' which relies on the current culture writing dates as dd/MM/yyyy: day 5 with a
                ' vencimento of 10/05/yyyy gives 05/05/yyyy. When IsDate rejects the result, as
                ' for day 31 in a 30-day month, cal keeps the vencimento.
                If data_vcto_fatura <> "" And data_vcto_fatura <> "0" Then
                    If Len(data_vcto_fatura) = 1 Then data_vcto_fatura = "0" & data_vcto_fatura
                    data_vcto_fatura = data_vcto_fatura & Mid(cal, 3, 8)
                    If IsDate(data_vcto_fatura) Then cal = data_vcto_fatura

                    str &= cal.ToString("dd/MM/yyyy")
                Else
                    str &= vencimento.ToString("dd/MM/yyyy")
                End If


                ' Month and year come from the form text boxes, with the month zero-padded to two
                ' digits.
                str &= txtMes.Text.PadLeft(2, "0") & "/" & txtExercicio.Text
                ' dataLeitura is appended through its default string conversion for the current
                ' culture, not the fixed dd/MM/yyyy format of the neighbouring dates, so its width
                ' follows that culture's format.
                str &= dataLeitura 'data da leitura
                str &= proximaLeitura.ToString("dd/MM/yyyy") 'data proxima leitura
                str &= "0.0".PadRight(10, " ") 'limite credito
                str &= "0.0".PadRight(10, " ") 'Valor Corpo Bombeiro
                str &= "0.0".PadRight(10, " ") 'Codigo de Barras do Corpo Bombeiro
                If IsDBNull(dr.Item("data_instalacao_hidrometro")) Then
                    str &= "00/00/0000" 'data instalação hidr
                Else
                    ' Only the first ten characters of the installation date's text are kept,
                    ' which relies on its string form starting with the date.
                    str &= dr.Item("data_instalacao_hidrometro").ToString.Substring(0, 10) 'data instalação hidr
                End If
                str &= "N" 'consumidor automatico
                If CadSis.WkCodFirma = 145 Then
                    str &= "01" 'rota de leitura
                Else
                    str &= "03" 'rota de leitura
                End If

                ' Calculation base: firm 145 writes 02 and firm 13 writes 01; every other firm
                ' writes 01 with "Tabela Cobrança" and 02 otherwise.
                If CadSis.WkCodFirma = 145 Then
                    str &= "02" 'base de calculo
                Else
                    If CadSis.WkCodFirma = 13 Then
                        str &= "01" 'base de calculo
                    Else

                        If tipoCalculo <> "Tabela Cobrança" Then
                            str &= "02" 'base de calculo
                        Else
                            str &= "01" 'base de calculo
                        End If
                    End If
                End If

                ' Firm 145 writes 01 economies and 050.00 exempt; others write 02 and, outside
                ' "Tabela Cobrança", 000.00, otherwise 080.00 for exactly "03 - Esgoto" and 100.00
                ' for any other service.
                If CadSis.WkCodFirma = 145 Then
                    str &= "01" 'Qtde de economias
                    str &= "050.00" 'Valor Isento
                Else
                    str &= "02" 'Qtde de economias
                    If tipoCalculo <> "Tabela Cobrança" Then
                        str &= "000.00" 'Valor Isento
                    Else
                        If dr.Item("TipoServico") = "03 - Esgoto" Then
                            str &= "080.00" 'Valor Isento
                        Else
                            str &= "100.00" 'Valor Isento
                        End If

                    End If


                End If

                str &= "04" 'Qtde de Parcelamentos
                str &= "000000000.00" 'Parcelamento até o Momento
                str &= "000000000.00" 'Parcelamento a Lançar
                str &= "00000" 'Consumo de Esgoto
                str &= "N" 'Somente Esgoto

                ' S only when numero and numero_entrega are both non-null, both non-empty and
                ' still differ after trimming; "12" against " 12 " gives N.
                Dim imovel_diferente As String = "N"
                If Not IsDBNull(dr.Item("numero")) And Not IsDBNull(dr.Item("numero_entrega")) Then
                    If dr.Item("numero").ToString <> "" And dr.Item("numero_entrega").ToString <> "" Then
                        If Trim(dr.Item("numero").ToString) <> Trim(dr.Item("numero_entrega").ToString) Then
                            imovel_diferente = "S"
                        End If
                    End If
                End If
                str &= imovel_diferente 'Endereco de Entrega 

                str &= "N" 'Codigo de Barras com Desconto Associado

                str &= dr.Item("setor").ToString.PadLeft(6, "0") 'Data Prevista p/ Desligamento
                str &= "".PadRight(60, " ") 'Nome da Masssa de Faturas
                str &= "00000" 'Quantidade Prestação de Parcelamentos
                str &= "00000" 'Quantidade Cotas de Parcelamentos
                str &= "N" 'Ocorrência de Vazamento
                str &= "".PadRight(30, " ")
                str &= "00" 'Qtdes Destaque Tarifacao
                str &= "N" 'Cobrança Coleta Lixo Faturada
                str &= "N" 'Retorna Leitura de Value
                str &= "000000000" 'Valor Base
                str &= "000000000" 'Valor Edificado
                str &= "000000000" 'Valor Testada
                str &= "N" 'Imóvel Cortado
                str &= "00/00/0000" 'Data de Corte
                str &= "00/00/0000" 'Data de Religação
                str &= dr.Item("tel_residencial").ToString.PadRight(16, " ") 'Telefone Residencial
                str &= dr.Item("tel_comercial").ToString.PadRight(16, " ") 'Telefone Comercial
                If CadSis.WkCodFirma = 145 Then
                    str &= "N" 'Utiliza Leitura do Consumo Mínimo Medição Real
                Else
                    str &= "S" 'Utiliza Leitura do Consumo Mínimo Medição Real
                End If

                str &= "N" 'Acao de Cobranca e Cota Unica
                str &= "N" 'Bonificação de Consumo Mínimo
                str &= "00000" ' Vl Bonificação de Consumo Mínimo
                str &= "00000" 'Vl Ref Consumo Mínimo Normal Real
                str &= "N" 'Categoria Diferenciada
                str &= "N" 'Conta Convenio
                str &= "N" 'Medição Individualizada
                str &= "".PadRight(4, " ") 'Grupo Convenio
                str &= "".PadRight(80, " ") 'Conta Convenio
                str &= "".PadRight(150, " ") 'Instruções
                str &= "N" 'Utiliza Layout de Sobrefatura de Entrega Diferente
                ' A delivery address is cut or padded to 50 characters; null and empty both give
                ' 50 spaces, so the width stays the same.
                If Not IsDBNull(dr.Item("EnderecoEntrega")) Then
                    If dr.Item("EnderecoEntrega") <> "" Then
                        str &=
                            RemoveUnicode(
                                RemoveAcentos(dr.Item("EnderecoEntrega").ToString.PadRight(50, " ").ToUpper.Substring(0, 50
                                                                                                                      )))
                    Else
                        str &= "".PadRight(50, " ") 'endereco entrega
                    End If
                Else
                    str &= "".PadRight(50, " ")

                End If
                Application.DoEvents()
                str &= "".PadRight(25, " ") 'bairro
                str &= "".PadRight(25, " ") 'cidade
                str &= "".PadRight(19, " ") 'identidade
                str &= "".PadRight(3, " ") 'categoria
                str &= "".PadRight(20, " ") 'cod barras suspenso
                str &= "".PadRight(9, " ") 'cod sistema
                str &= "000000000" 'cod barras copel
                str &= "N" 'N- Valor cod barras programado - S-Aceita valor para cod. barras dentro do prazo de vencimento

                ' A row is added only once its whole line is built, so a row that throws
                ' contributes nothing.
                lst.Add(str)
                Application.DoEvents()
            Next
        Catch ex As Exception
            ' The error is shown on the wait form for about eleven seconds in total while the UI
            ' thread sleeps; no exception reaches the caller, which receives the lines finished
            ' before the failing row.
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A11. ")
            Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Thread.Sleep(10000)
        End Try
        Return lst

    End Function
    ''' <summary>
    ''' For each customer, writes A12 lines in a fixed order: service orders as type 01, credits as
    ''' type 05, then overdue-difference lines as type 01. A customer with none of these adds no
    ''' line, so the list length does not follow the customer count.
    ''' </summary>
    Protected Function GerarStringA12(ano As String, mes As String, dt As System.Data.DataTable, tipoCalculo As String)

        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A12")

        Application.DoEvents()

        Dim lst As New ArrayList
        Try
            For Each dr As DataRow In dt.Rows
                Dim str As String = ""
                Dim dtOs As New DataTable

                ' Credits and debit parameters are fetched for every customer before the
                ' automatic-debit test, so the debit query runs even for customers whose debit
                ' lines are skipped.
                Dim dtCredito As DataTable = objArquivoTexto.BuscarDebitoCredito("C", 1, dr.Item("cadastro"))
                Dim dtDebitoAuto As DataTable = objArquivoTexto.BuscarParametrosDebitos(dr.Item("cadastro"), ano, mes)


                Dim tipo As String = "01"
                Dim tipoExp As String = "05"
                ' Switches between the two service order queries on the same "Tabela Cobrança"
                ' test that GerarStringA11 uses.
                If tipoCalculo <> "Tabela Cobrança" Then
                    dtOs = objArquivoTexto.BuscarOrdemServico(ano, mes, dr.Item("cadastro"))
                Else
                    dtOs = objArquivoTexto.BuscarOrdemServicoDesc(ano, mes, dr.Item("cadastro"))
                End If

                For Each dr_os As DataRow In dtOs.Rows
                    lst.Add(MontarLinhaA12(tipo, dr.Item("cadastro"), dr_os))
                Next

                For Each dr_cred As DataRow In dtCredito.Rows
                    ' Credits reuse MontarLinhaA12, so their rows need the same codigo_servico,
                    ' descricao and valor columns as service orders.
                    lst.Add(MontarLinhaA12(tipoExp, dr.Item("cadastro"), dr_cred))
                Next

                ' OrElse keeps a null debito_automatico from reaching the string comparison;
                ' customers with "Sim" get no difference lines, and rows with a null valor are
                ' skipped.
                If IsDBNull(dr.Item("debito_automatico")) OrElse dr.Item("debito_automatico") <> "Sim" Then

                    For Each dr_cred_auto As DataRow In dtDebitoAuto.Rows
                        If Not IsDBNull(dr_cred_auto.Item("valor")) Then
                            lst.Add(MontarLinhaA12Debito(tipo, dr.Item("cadastro"), dr_cred_auto))
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ' Errors are handled as in GerarStringA11: shown on the wait form, swallowed, and the
            ' lines built so far returned.
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A12. ")
            Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Thread.Sleep(10000)
        End Try

        Return lst

    End Function

    ''' <summary>
    ''' Same as GerarStringA12, except that each customer first gets a fee line with the value for
    ''' the year.
    ''' </summary>
    Protected Function GerarStringA12LORRITEC(ano As String, mes As String, dt As System.Data.DataTable, tipoCalculo As String)

        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A12")

        Application.DoEvents()


        ' The fee is fetched once for the year before the loop, and the same value goes to every
        ' customer's fee line.
        Dim expediente As Decimal = objArquivoTexto.busca_expediente(ano)

        Dim lst As New ArrayList
        Try
            For Each dr As DataRow In dt.Rows
                Dim str As String = ""
                Dim dtOs As New DataTable
                Dim dtCredito As DataTable = objArquivoTexto.BuscarDebitoCredito("C", 1, dr.Item("cadastro"))
                Dim dtDebitoAuto As DataTable = objArquivoTexto.BuscarParametrosDebitos(dr.Item("cadastro"), ano, mes)
                Dim tipo As String = "01"
                Dim tipoExp As String = "05"
                If tipoCalculo <> "Tabela Cobrança" Then
                    dtOs = objArquivoTexto.BuscarOrdemServico(ano, mes, dr.Item("cadastro"))
                Else
                    dtOs = objArquivoTexto.BuscarOrdemServicoDesc(ano, mes, dr.Item("cadastro"))
                End If

                ' The fee line comes first, ahead of service orders, so every customer here gets
                ' at least one A12 line.
                lst.Add(MontarLinhaA12Exp(tipo, dr.Item("cadastro"), expediente))

                For Each dr_os As DataRow In dtOs.Rows
                    lst.Add(MontarLinhaA12(tipo, dr.Item("cadastro"), dr_os))
                Next

                For Each dr_cred As DataRow In dtCredito.Rows
                    lst.Add(MontarLinhaA12(tipoExp, dr.Item("cadastro"), dr_cred))
                Next

                If IsDBNull(dr.Item("debito_automatico")) OrElse dr.Item("debito_automatico") <> "Sim" Then
                    For Each dr_cred_auto As DataRow In dtDebitoAuto.Rows
                        If Not IsDBNull(dr_cred_auto.Item("valor")) Then
                            lst.Add(MontarLinhaA12Debito(tipo, dr.Item("cadastro"), dr_cred_auto))
                            ' Each written debit line also records a posting through
                            ' GravarLancamentoDebitoCreditoDebitos, dated with
                            ' txtVencimento.Value, so building these lines writes to the database
                            ' and running the generation again repeats those calls.
                            objArquivoTexto.GravarLancamentoDebitoCreditoDebitos(dr.Item("cadastro"), ano, mes, txtVencimento.Value)
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A12. ")
            Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Thread.Sleep(10000)
        End Try

        Return lst

    End Function

    ''' <summary>
    ''' Firm 145's A12 lines: its return (D02) posts service 99 as the fee and 999 as the overdue
    ''' difference, the two codes GerarStringA12LORRITEC writes, so it builds them.
    ''' </summary>
    Protected Function GerarStringA12RINCAO(ano As String, mes As String, dt As System.Data.DataTable, tipoCalculo As String)
        Return GerarStringA12LORRITEC(ano, mes, dt, tipoCalculo)
    End Function

    ''' <summary>
    ''' One A12 line: the record tag, 15-digit account, 5-digit service code, 70-character
    ''' description, type, fixed flags and a 12-character value.
    ''' </summary>
    Public Function MontarLinhaA12(tipo As String, cadastro As Double, dr As DataRow)
        Dim str As String = ""
        str &= "A12"
        str &= cadastro.ToString.PadLeft(15, "0") 'conta contrato
        str &= dr.Item("codigo_servico").ToString.PadLeft(5, "0") 'codigo de servico
        ' The description is padded and cut to 70, upper-cased and has each CRLF replaced by one
        ' space; that replacement shortens the text by one character per line break, which the
        ' PadRight below restores to 70.
        Dim desc As String = RemoveUnicode(RemoveAcentos(Mid(dr.Item("descricao").ToString.PadRight(70, " ").Substring(0, 70
                                                                                                                     ).ToUpper.
                                                                Replace(Chr(13) & Chr(10), " "), 1, 70)))
        str &= desc.PadRight(70, " ")

        str &= tipo
        str &= "00" 'Destaque Tarifacao
        str &= "01" 'Qtd Itens que Compoem o Servico
        ' valor is converted with the current culture, its comma replaced by a dot, and
        ' zero-padded on the left: 12,5 becomes 12.5 and then 0000000012.5.
        str &= dr.Item("valor").ToString.Replace(",", ".").PadLeft(12, "0") 'Valor dos Itens que Compoem o Servico
        str &= "S" 'Exibir no Demonstrativo de Fatura Servicos nao Agrupados
        str &= "N" 'Exibe Codigo do Servico
        str &= "N" 'Agrupa Servicos nas Faturas
        Return str
    End Function

    ''' <summary>
    ''' Same layout as MontarLinhaA12, but with service code 00999 and a fixed description; only
    ''' valor comes from the row.
    ''' </summary>
    Public Function MontarLinhaA12Debito(tipo As String, cadastro As Double, dr As DataRow)
        Dim str As String = ""
        str &= "A12"
        str &= cadastro.ToString.PadLeft(15, "0") 'conta contrato
        str &= "00999" 'codigo de servico

        Dim desc As String = "CORR\MULTA\JUROS - DIFERENCA PAGTO CONTA(S) ANTERIOR(ES)"
        str &= desc.PadRight(70, " ")


        str &= tipo
        str &= "00" 'Destaque Tarifacao
        str &= "01" 'Qtd Itens que Compoem o Servico
        str &= dr.Item("valor").ToString.Replace(",", ".").PadLeft(12, "0") 'Valor dos Itens que Compoem o Servico
        str &= "S" 'Exibir no Demonstrativo de Fatura Servicos nao Agrupados
        str &= "N" 'Exibe Codigo do Servico
        str &= "N" 'Agrupa Servicos nas Faturas
        Return str
    End Function

    ''' <summary>
    ''' The fee line uses service code 00099 and a literal description already spaced to the
    ''' 70-character width; it ends after the show-code flag with no grouping flag, so its line is
    ''' one character shorter than those of the other two builders.
    ''' </summary>
    Public Function MontarLinhaA12Exp(tipo As String, cadastro As Double, expediente As Decimal)
        Dim str As String = ""
        str &= "A12"
        str &= cadastro.ToString.PadLeft(15, "0") 'conta contrato
        str &= "00099" 'codigo de servico

        str &= "TARIFA DE EXPEDIENTE                                                  "

        str &= tipo
        str &= "00" 'Destaque Tarifacao
        str &= "01" 'Qtd Itens que Compoem o Servico
        ' Decimal keeps its scale in ToString, so an expediente of 12.50 gives 12.50 and then
        ' 000000012.50.
        str &= expediente.ToString.Replace(",", ".").PadLeft(12, "0") 'Valor dos Itens que Compoem o Servico
        str &= "S" 'Exibir no Demonstrativo de Fatura Servicos nao Agrupados
        str &= "N" 'Exibe Codigo do Servico
        Return str
    End Function

    ''' <summary>
    ''' For each customer, counts overdue bills with dbImpressao_Agua.ContarAtrasada against
    ''' txtVencimento.Value; there is no Try here, so any exception goes straight to the caller.
    ''' </summary>
    Protected Function GerarStringA13(dt As System.Data.DataTable)
        Dim db As New dbImpressao_Agua
        Dim lst As New ArrayList
        Dim seq As Integer = 1
        For Each dr As DataRow In dt.Rows
            Dim str As String = ""
            Dim qtd As Integer = db.ContarAtrasada(dr.Item("cadastro"), txtVencimento.Value)
            ' A customer with no overdue bill still adds an empty string below, so the list keeps
            ' exactly one entry per row of dt and callers writing it must handle empty entries.
            If qtd > 0 Then
                str &= "A13"
                str &= dr.Item("cadastro").ToString.PadLeft(15, "0") 'conta contrato
                str &= "03" 'Tipo
                str &= seq.ToString.PadLeft(2, "0") 'sequencia
                If qtd > 0 Then
                    ' The count is formatted to at least two digits and the message padded to 100:
                    ' 3 overdue bills give "CONSTA(M) 03 DEBITO(S) ANTERIOR(ES)" followed by
                    ' spaces.
                    str &= ("CONSTA(M) " & qtd.ToString("00") & " DEBITO(S) ANTERIOR(ES)").PadRight(100, " ") 'mensagem 
                Else
                    str &= "".PadRight(256, " ")
                End If
            End If


            lst.Add(str)

        Next
        Return lst
    End Function

End Class
