Imports System.IO
Imports System.Text
''' <summary>
''' Each instance holds its own Utils and dbEmissao_Boleto, made in the constructor, plus four
''' working fields, and every query written in this class uses the shared conn. Methods built on
''' SqlCommand open conn when it is closed and close it after executing. The SqlDataAdapter-based
''' lookups rely on Fill, which opens and closes a closed connection by itself.
''' </summary>
Public Class dbRemessaCNAB240
    ''' <summary>
    ''' Supplies RemoveAcentos and RemoveUnicode for the text fields of the records, and ValidaCPF
    ''' and ValidaCNPJ for the payer check in VerificaCPFCNPJContribuinte.
    ''' </summary>
    Protected objUtils As Utils
    ''' <summary>
    ''' Used only by GerarNotificacao, which clears the current user's data and calls GeraImpressao
    ''' for each notification before the second movimento pass reads the slips.
    ''' </summary>
    Protected objEmissao_Boleto As dbEmissao_Boleto
    ''' <summary>
    ''' Reset to 0 at the start of exportar and raised by one for each R line and each Y line
    ''' written.
    ''' </summary>
    Private wkQuantidadeRegistroLote As Double = 0
    ''' <summary>
    ''' Reset to 0 at the start of exportar; it accumulates wvalorsugerido of each title that gets
    ''' an R line, and RegistroTrailerLote240 writes it as the lot amount for bank 104.
    ''' </summary>
    Private wkValorTotalTitulo As Decimal = 0
    ''' <summary>
    ''' Raised by one for each title that gets an R line and handed to RegistroTrailerLote240, which
    ''' writes it as the title count for bank 104 only.
    ''' </summary>
    Private wkQuantidadeTitulo As Double = 0
    ''' <summary>
    ''' exportar sets this to exercicio_base for lanc_iptu and to 0 otherwise. RegistroDetalheQ uses
    ''' it as the tb_cadastro_iptu exercise when it is above 0 and falls back to WkExercicio when it
    ''' is 0.
    ''' </summary>
    Private wkExercicioCadastro As Integer = 0

    ''' <summary>
    ''' Only creates the two helper objects; no connection or query work happens here.
    ''' </summary>
    Public Sub New()
        objUtils = New Utils
        objEmissao_Boleto = New dbEmissao_Boleto
    End Sub

    ''' <summary>
    ''' Fills CmbArrecadacao with the active collection types this remittance supports. The id
    ''' becomes the value, and the bank code, bank description, tipo and convenio joined with " - "
    ''' become the displayed text.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            ' Keeps rows matching one of two fixed tipo texts, carteira 'RG', or the 240 tipo with
            ' carteira '09'. The explicit IS NULL test keeps rows whose inativo is NULL, because
            ' NULL <> 'S' is not true in SQL and would drop them.
            Dim da As New SqlClient.SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo + ' - ' + tb_tipo_arrecadacao.convenio_cedente as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id where (tb_tipo_arrecadacao.tipo='Cob. Reg. 240 Posições Santander' or tb_tipo_arrecadacao.tipo='Cob. Simples Com Registro 17/19' or tb_tipo_arrecadacao.carteira = 'RG' or (tb_tipo_arrecadacao.tipo = 'Cobrança 240 Posições' and tb_tipo_arrecadacao.carteira = '09')) and (tb_tipo_arrecadacao.inativo <> 'S' OR tb_tipo_arrecadacao.inativo IS NULL)  order by tb_cadbanc.descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            ' Binds to the DataView of the filled table; DisplayMember and ValueMember name the
            ' nomeadd alias and the id column of that query.
            FrmRemessaCNAB240.CmbArrecadacao.DataSource = ds.Tables(0).DefaultView
            FrmRemessaCNAB240.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmRemessaCNAB240.CmbArrecadacao.ValueMember = "id"
        Catch ex As Exception
            ' On a query failure the user sees the message and the combo keeps whatever binding it
            ' already had.
            MsgBox("Erro ao carregar os tipos de arrecadação! " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads desconto_unica from tb_vencimento for one exercise and system; exportar treats it as a
    ''' percentage taken off a single-payment title. Any failure, including no matching row (Rows(0)
    ''' throws), returns 0, which the caller reads as no discount.
    ''' </summary>
    Public Function BuscaDesconto(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim wkdesconto As Decimal = 0
        Try
            Dim wds As New DataSet
            Dim wda As New SqlClient.SqlDataAdapter("Select desconto_unica from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)

            wda.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            wda.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            wda.Fill(wds)
            Dim wrow As DataRow = wds.Tables(0).Rows(0)
            ' A NULL column also leaves the result at 0.
            If Not IsDBNull(wrow("desconto_unica")) Then
                wkdesconto = wrow("desconto_unica")
            End If
            Return wkdesconto
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads vlr_expediente_finan for one exercise and system, giving 0 when absent, null or on
    ''' error. exportar removes this amount before applying the discount and adds it back
    ''' afterwards, so the fee itself is not discounted.
    ''' </summary>
    Public Function BuscaExpedienteFinanceiro(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim wkexpediente As Decimal = 0
        Try
            Dim wds As New DataSet
            Dim wda As New SqlClient.SqlDataAdapter("Select vlr_expediente_finan from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)

            wda.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            wda.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            wda.Fill(wds)
            Dim wrow As DataRow = wds.Tables(0).Rows(0)
            If Not IsDBNull(wrow("vlr_expediente_finan")) Then
                wkexpediente = wrow("vlr_expediente_finan")
            End If
            Return wkexpediente
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the number of payment slots for the exercise and system: qtd_parcela, plus one when
    ''' vencto_unica is filled. For example, qtd_parcela 10 with a single-payment due date gives 11.
    ''' No row or an error gives 0, and the result reaches RegistroDetalheQ as totalparc.
    ''' </summary>
    Public Function BuscaQtdParcela(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim wkParcela As Integer = 0
        Try
            Dim wds As New DataSet
            Dim wda As New SqlClient.SqlDataAdapter("Select qtd_parcela,vencto_unica from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
            wda.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            wda.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            wda.Fill(wds)
            Dim wrow As DataRow = wds.Tables(0).Rows(0)
            If Not IsDBNull(wrow("qtd_parcela")) Then
                wkParcela = wrow("qtd_parcela")
            End If
            If Not IsDBNull(wrow("vencto_unica")) Then
                ' The extra one counts the single payment (parcela 0) alongside the instalments.
                wkParcela += 1
            End If
            Return wkParcela
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Resolves the next remittance number for a collection type id by loading the type's bank code
    ''' and convenio and delegating to the String overload. It returns 0 if the id is not found or
    ''' the query fails, whereas the String overload falls back to 1.
    ''' </summary>
    Public Function BuscaSequencial(ByVal id_tipo_arrecadacao As Integer)
        Try

            Dim wbanco As String = ""
            Dim wconvenio As String = ""
            Dim wagencia As String = ""
            Dim wconta As String = ""
            Dim wdigconta As String = ""
            Dim wcarteira As String = ""
            Dim wsequencial As Integer = 0
            Dim wds As New DataSet
            Dim wda As New SqlClient.SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & id_tipo_arrecadacao & "", conn)
            wda.Fill(wds)
            Dim wrow As DataRow = wds.Tables(0).Rows(0)
            wbanco = wrow("banc").ToString
            wconvenio = wrow("convenio_cedente").ToString
            wagencia = wrow("agencia").ToString
            wconta = wrow("conta").ToString
            wcarteira = wrow("carteira").ToString

            ' Both arguments are Strings, so this binds to the (banco, tipo) overload, which reads
            ' max(sequencial) for that bank and convenio.
            wsequencial = BuscaSequencial(wbanco, wconvenio)
            Return wsequencial
        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Generates one remittance file and returns "" when it finishes, including when no title was
    ''' found and the file was deleted. It returns a text starting with "Erro" when the entity CNPJ
    ''' is not 14 characters or the file header cannot be built. opcao picks the source: a nosso
    ''' número range (wnossonumero to wnossonumero1), lanc_iptu, lanc_isstll or lanc_tll for
    ''' exercicio_base, or movimento for titles generated in the three days up to dtmovimento.
    ''' baixa, alteracaovencimento and alt_valores choose the movement code written in the P, Q and
    ''' R segments.
    ''' </summary>
    Public Function exportar(ByVal id_tipo_arrecadacao As Integer, ByVal wnossonumero As String, ByVal opcao As String, ByVal exercicio_base As Integer, ByVal cadastro_ini As String, ByVal cadastro_fin As String, ByVal dtmovimento As Date, ByVal baixa As Boolean, ByVal wnossonumero1 As String, ByVal alteracaovencimento As Boolean, ByVal NovoVencimento As Date, ByVal caminho As String, ByVal parc_unica As Boolean, ByVal alt_valores As Boolean, ByVal wparcela As String, ByVal wparcelafinal As String)
        Dim wtitulo As Double = 0
        Dim wbanco As String = ""
        Dim wconvenio As String = ""
        Dim wagencia As String = ""
        Dim wconta As String = ""
        Dim wremessa As String = ""
        Dim wcarteira As String = ""
        Dim wdesconto As Decimal = 0
        Dim wexpediente As Decimal = 0
        Dim wparc As Integer = 0
        Dim wnopenumero As String = ""
        Dim wnomealt As String = ""
        Dim wusarnossonumero As String = ""
        Dim wtotregistro As Double = 0

        ' wnomealt marks change-of-due-date files inside the seq… and BAIXA_seq… names built
        ' below.
        If alteracaovencimento Then
            wnomealt = "_alter_"
        Else
            wnomealt = ""
        End If

        ' Start of the movimento window. The selection queries and AtualizarSeqRemessa take rows
        ' generated between dtmovimento minus 3 days and dtmovimento inclusive, so a movimento on
        ' day 10 covers days 7 to 10.
        Dim wdataant As Date = dtmovimento.AddDays(-3)

        Dim wsegmentodam As String = ""

        ' With an explicit nosso número range there is no discount, no fee and one instalment.
        ' Otherwise the lanc_* options load these values for WkExercicio with system 2 for
        ' lanc_iptu, 3 for lanc_isstll and 4 for lanc_tll, matching the sistema filters of their
        ' queries. movimento loads nothing here and relies on the per-row reload inside the loop.
        If Not wnossonumero = "" Then
            wdesconto = 0
            wexpediente = 0
            wparc = 1
        Else
            If opcao = "lanc_iptu" Then
                wdesconto = BuscaDesconto(WkExercicio, 2)
                wexpediente = BuscaExpedienteFinanceiro(WkExercicio, 2)
                wparc = BuscaQtdParcela(WkExercicio, 2)
            End If
            If opcao = "lanc_isstll" Then
                wdesconto = BuscaDesconto(WkExercicio, 3)
                wexpediente = BuscaExpedienteFinanceiro(WkExercicio, 3)
                wparc = BuscaQtdParcela(WkExercicio, 3)
            End If
            If opcao = "lanc_tll" Then
                wdesconto = BuscaDesconto(WkExercicio, 4)
                wexpediente = BuscaExpedienteFinanceiro(WkExercicio, 4)
                wparc = BuscaQtdParcela(WkExercicio, 4)
            End If
        End If
        ' Lots are numbered from 1. wlote is raised each time a lot is split and ends as the lot
        ' count written in the file trailer.
        Dim wlote As Integer = 1
        wkQuantidadeRegistroLote = 0
        wkExercicioCadastro = 0
        ' Only lanc_iptu fixes the exercise used for the address lookup in RegistroDetalheQ; every
        ' other option leaves 0, so that lookup uses WkExercicio.
        If opcao = "lanc_iptu" Then wkExercicioCadastro = exercicio_base
        Dim witem As Integer = 0
        wkValorTotalTitulo = 0
        Dim wvalorsugerido As Decimal = 0
        Dim wdetalheP As String = ""
        Dim wdetalheQ As String = ""
        Dim wcnpjentidade As String = ""
        Dim wtrailerlote As String = ""
        Dim wheaderarquivo As String = ""
        Dim wheaderlotearquivo As String = ""
        Dim wdetalhearquivo As String = ""
        Dim wtrailerarquivoarquivo As String = ""
        Dim wcod_transmissao As String = ""
        Dim wdetalharquivoY As String = ""
        Dim wverlayoutlote As String = ""
        Dim wverlayoutarq As String = ""
        Dim wsegmento As String = ""
        Dim wverrecebe_alterar As String = ""
        Dim wchaveAleatoria = ""

        Dim wds As New DataSet
        ' This lookup is outside any Try, so an unknown id_tipo_arrecadacao raises an exception to
        ' the caller before any file exists.
        Dim wda As New SqlClient.SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & id_tipo_arrecadacao & "", conn)
        wda.Fill(wds)
        Dim wrow As DataRow = wds.Tables(0).Rows(0)
        wbanco = wrow("banc").ToString
        wconvenio = wrow("convenio_cedente").ToString
        wagencia = wrow("agencia").ToString
        wconta = wrow("conta").ToString
        wcarteira = wrow("carteira").ToString
        wverrecebe_alterar = wrow("recebe_aposvencto").ToString
        wverlayoutarq = wrow("ver_layout_arq").ToString
        wsegmento = wrow("segmento").ToString
        wverlayoutlote = wrow("ver_layout_lot").ToString
        ' A non-null chaveAleatoria makes the loop write a Y segment after each R segment, unless
        ' the segment setting is HIBRIDO.
        If Not IsDBNull(wrow("chaveAleatoria")) Then
            wchaveAleatoria = wrow("chaveAleatoria").ToString
        End If

        ' Builds the transmission code per bank. For 033 it joins the agency padded to 4 and the
        ' convenio padded to 11: agency 123 and convenio 4567 give 012300000004567, the 15
        ' characters RegistroHeader and RegistroHeaderLote expect. 237 uses the convenio as it is,
        ' and other codes, including 748, get an empty string, which the 748 builders do not
        ' write.
        If wbanco = "033" Then
            wcod_transmissao = wagencia.PadLeft(4, "0"c) & wconvenio.PadLeft(11, "0"c)
        ElseIf wbanco = "001" Then
            ' For 001 the code is the convenio padded to 9, a fixed 0014, carteira characters 1-2
            ' and 4-6, and two spaces. A carteira such as 17-019 contributes 17 and 019, giving 20
            ' characters. A shorter carteira yields fewer characters and triggers the warning
            ' below, but generation continues with that code.
            wcod_transmissao = wconvenio.PadLeft(9, "0"c) & "0014" & Mid(wcarteira, 1, 2) & Mid(wcarteira, 4, 3) & Space(2)
            If Not Len(wcod_transmissao) = 20 Then
                MsgBox("Código de Transmissão Inválido para o banco 001")
            End If
        ElseIf wbanco = "104" Then
            ' 104 keeps the first 6 convenio characters. RegistroHeaderCaixa pads this to 6, and
            ' RegistroHeaderLoteCaixa writes it twice as it is.
            wcod_transmissao = Mid(wconvenio, 1, 6)
        ElseIf wbanco = "237" Then
            wcod_transmissao = wconvenio
        Else
            wcod_transmissao = ""
        End If

        ' Takes the remittance number from the form when the user typed one. Otherwise it fetches
        ' the next number for the bank and convenio and writes it back to TxtRemessa, so a later
        ' run without clearing the box reuses that number.
        If FrmRemessaCNAB240.TxtRemessa.Text = "" Then
            wremessa = BuscaSequencial(wbanco, wconvenio)
            FrmRemessaCNAB240.TxtRemessa.Text = wremessa
        Else
            wremessa = FrmRemessaCNAB240.TxtRemessa.Text
        End If

        ' The check needs exactly 14 characters, so the CNPJ must be stored without punctuation. A
        ' missing tb_empresa row gives Nothing, whose length is 0, and the run stops at the Return
        ' below.
        wcnpjentidade = BuscaCnpjEmpresa()

        If Len(wcnpjentidade) = 14 Then
            'OK
        Else
            ' This return happens before the output file is opened, so nothing is written.
            Return "Erro - CNPJ da Entidade\Prefeitura Inválido!"
        End If
        Dim wcaminhoarq As String = ""
        Dim wnumerosequencia As Integer = 0
        ' Bank 748 names files as convenio, one month character, a two-digit day and an extension.
        ' Months 1-9 use their digit, and months 10, 11 and 12 use O, N and D. For example,
        ' convenio 12345 on day 5 of month 10 gives 12345O05.
        If wbanco = "748" Then
            Dim wmesNumS As String = ""
            If Month(Now) = 1 Then
                wmesNumS = "1"
            End If
            If Month(Now) = 2 Then
                wmesNumS = "2"
            End If
            If Month(Now) = 3 Then
                wmesNumS = "3"
            End If
            If Month(Now) = 4 Then
                wmesNumS = "4"
            End If
            If Month(Now) = 5 Then
                wmesNumS = "5"
            End If
            If Month(Now) = 6 Then
                wmesNumS = "6"
            End If
            If Month(Now) = 7 Then
                wmesNumS = "7"
            End If
            If Month(Now) = 8 Then
                wmesNumS = "8"
            End If
            If Month(Now) = 9 Then
                wmesNumS = "9"
            End If
            If Month(Now) = 10 Then
                wmesNumS = "O"
            End If
            If Month(Now) = 11 Then
                wmesNumS = "N"
            End If
            If Month(Now) = 12 Then
                wmesNumS = "D"
            End If

            ' movimento files get .M plus a two-digit counter from BuscaQuantidadeGeracao (files
            ' already logged that day + 1), so the first of the day is .M01 and the next .M02;
            ' baixa does not change this name. Other options use .B01 for baixa and .A01
            ' otherwise.
            If opcao = "movimento" Then
                Dim wcontador As String
                wcontador = BuscaQuantidadeGeracao(wbanco, wconvenio, Now.Date)
                wcontador = wcontador.PadLeft(2, "0"c)
                If baixa Then
                    wcaminhoarq = caminho & "\" & wconvenio & wmesNumS & Now.Day.ToString.PadLeft(2, "0"c) & ".M" & wcontador
                Else
                    wcaminhoarq = caminho & "\" & wconvenio & wmesNumS & Now.Day.ToString.PadLeft(2, "0"c) & ".M" & wcontador
                End If
            Else
                If baixa Then
                    wcaminhoarq = caminho & "\" & wconvenio & wmesNumS & Now.Day.ToString.PadLeft(2, "0"c) & ".B01"
                Else
                    wcaminhoarq = caminho & "\" & wconvenio & wmesNumS & Now.Day.ToString.PadLeft(2, "0"c) & ".A01"
                End If
            End If
        Else
            ' Bank 237 fetches a per-day counter for its CB…M name before the branches, even for
            ' the paths that do not use it.
            If wbanco = "237" Then
                wnumerosequencia = BuscaSequencialNomeArquivo(wbanco, wconvenio)
                If opcao = "movimento" Then
                    If baixa Then
                        wcaminhoarq = caminho & "\BAIXA_seq" & wremessa & "_" & (WkExercicio) & opcao & wnomealt & dtmovimento.ToString("ddMMyyyy") & ".txt"
                    Else
                        ' The counter is today's logged 237 files plus one: on day 7 of month 3
                        ' with two files already logged, the name is CB0703M3.REM.
                        wcaminhoarq = caminho & "\CB" & Now.Day.ToString.PadLeft(2, "0"c) & Now.Month.ToString.PadLeft(2, "0"c) & "M" & wnumerosequencia & ".REM"
                    End If

                Else
                    If baixa Then
                        wcaminhoarq = caminho & "\BAIXA_seq" & wremessa & "_" & exercicio_base & opcao & wnomealt & ".txt"
                    Else
                        wcaminhoarq = caminho & "\seq" & wremessa & "_" & exercicio_base & opcao & wnomealt & ".txt"
                    End If

                End If
            Else

                ' The remaining banks use seq, the remittance number, an underscore, the exercise,
                ' opcao and wnomealt, with dtmovimento as ddMMyyyy for movimento and a BAIXA_
                ' prefix for baixa. Remittance 42 for lanc_tll without a date change gives seq42_
                ' followed by exercicio_base and lanc_tll.txt.
                If opcao = "movimento" Then
                    If baixa Then
                        wcaminhoarq = caminho & "\BAIXA_seq" & wremessa & "_" & (WkExercicio) & opcao & wnomealt & dtmovimento.ToString("ddMMyyyy") & ".txt"
                    Else
                        wcaminhoarq = caminho & "\seq" & wremessa & "_" & (WkExercicio) & opcao & wnomealt & dtmovimento.ToString("ddMMyyyy") & ".txt"
                    End If
                Else
                    If baixa Then
                        wcaminhoarq = caminho & "\BAIXA_seq" & wremessa & "_" & exercicio_base & opcao & wnomealt & ".txt"
                    Else
                        wcaminhoarq = caminho & "\seq" & wremessa & "_" & exercicio_base & opcao & wnomealt & ".txt"
                    End If
                End If
            End If
        End If


        ' The dialog is never shown; it only carries the computed path in FileName, which the
        ' FileStream below opens.
        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.InitialDirectory = wcaminhoarq
        saveFileDialog1.Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"

        Dim wnomearquivomovimento As String = ""
        If opcao = "movimento" Then
            saveFileDialog1.FileName = wcaminhoarq
            wnomearquivomovimento = wcaminhoarq
        Else
            saveFileDialog1.FileName = wcaminhoarq
            wnomearquivomovimento = wcaminhoarq
        End If

        ' FileMode.Create replaces an existing file of the same name. Encoding.Default writes
        ' text, including accented names from the database, in the system's ANSI code page. The
        ' Try/Finally that follows closes the writer on every exit path, including the early
        ' return after a bad header.
        Dim objwriter As New StreamWriter(New FileStream(saveFileDialog1.FileName, FileMode.Create), Encoding.Default)
        Try
        ' Exactly one header builder matches each supported bank code. For any other code
        ' wheaderarquivo stays empty, passes the Erro test and is written as an empty first line.
        If wbanco = "033" Then
            wheaderarquivo = RegistroHeader(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), CDbl(wremessa), wcod_transmissao)
        End If
        If wbanco = "001" Then
            wheaderarquivo = RegistroHeaderBB(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), CDbl(wremessa), wcod_transmissao, wconta)
        End If

        If wbanco = "104" Then
            wheaderarquivo = RegistroHeaderCaixa(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), CDbl(wremessa), wcod_transmissao, wverlayoutarq)
        End If

        If wbanco = "748" Then
            wheaderarquivo = RegistroHeader748(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), CDbl(wremessa), wcod_transmissao, wverlayoutarq, wconta)

        End If
        If wbanco = "237" Then
            wheaderarquivo = RegistroHeader237(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), CDbl(wremessa), wcod_transmissao, wconta)

        End If
        ' Only the file header result is tested for the Erro prefix; lot, segment and trailer
        ' results are written as returned.
        If wheaderarquivo.StartsWith("Erro") Then
            MsgBox(wheaderarquivo)
            ' Returning here leaves the newly created file on disk with nothing in it, and the
            ' Finally block closes it.
            Return wheaderarquivo
        End If
        ' witem counts every line written to the file and ends as the record total in the file
        ' trailer.
        witem = witem + 1
        objwriter.WriteLine(wheaderarquivo)
        Dim wno_numero_filter As String = ""

        ' A nosso número range selects DAMs by id when CkDam is checked, and unpaid
        ' tb_cadastro_financeiro rows by nosso número otherwise. The lanc_* blocks below replace
        ' this filter when opcao is one of them, and movimento replaces it inside the loop.
        If Not wnossonumero = "" Then
            If FrmRemessaCNAB240.CkDam.Checked Then
                ' The DAM query aliases vencimento_dam as vencimento and supplies constant
                ' seqsistema 0, parcela 1 and sistema 0. That way the later reads of
                ' row("vencimento"), row("parcela"), row("seqsistema") and row("sistema") find
                ' those columns.
                wno_numero_filter = "SELECT dbo.tb_dam.contribuinte, dbo.tb_dam.id, dbo.tb_dam.vencimento_dam, dbo.tb_dam.valor_sugerido, dbo.tb_dam.nossonumero, dbo.tb_dam.vencimento_dam AS vencimento, 0 AS seqsistema, 1 AS parcela, 0 AS sistema, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.logradouro AS endereco, dbo.tb_contribuinte.numero, dbo.tb_contribuinte.bairro, dbo.tb_contribuinte.cep, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla FROM dbo.tb_dam INNER JOIN dbo.tb_contribuinte ON dbo.tb_dam.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_cidades ON dbo.tb_contribuinte.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_estados ON dbo.tb_contribuinte.uf = dbo.tb_estados.EstadoID WHERE dbo.tb_dam.id >= @nossonumero_ini and dbo.tb_dam.id <= @nossonumero_fin"
            Else
                ' Without CkDam the range runs over nosso número of unpaid tb_cadastro_financeiro
                ' rows, with the address columns taken from tb_contribuinte.
                wno_numero_filter = "SELECT dbo.tb_cadastro_financeiro.sistema,dbo.tb_cadastro_financeiro.contribuinte, dbo.tb_cadastro_financeiro.seqsistema, dbo.tb_cadastro_financeiro.parcela, dbo.tb_cadastro_financeiro.vencimento, dbo.tb_cadastro_financeiro.valor, dbo.tb_cadastro_financeiro.nossonumero, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.logradouro AS endereco, dbo.tb_contribuinte.numero, dbo.tb_contribuinte.bairro, dbo.tb_contribuinte.cep, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla FROM dbo.tb_cadastro_financeiro INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_financeiro.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_cidades ON dbo.tb_contribuinte.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_estados ON dbo.tb_contribuinte.uf = dbo.tb_estados.EstadoID WHERE dbo.tb_cadastro_financeiro.pagamento is null and dbo.tb_cadastro_financeiro.nossonumero >= @nossonumero_ini and dbo.tb_cadastro_financeiro.nossonumero <= @nossonumero_fin"

                ' parc_unica keeps only parcela 0, the single-payment title.
                If parc_unica = True Then
                    wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.parcela = 0"
                End If
                ' Ordering by cadastro and instalment keeps each registration's titles together in
                ' the file.
                wno_numero_filter = wno_numero_filter & " order by dbo.tb_cadastro_financeiro.seqsistema, dbo.tb_cadastro_financeiro.parcela"
            End If
        End If

        If opcao = "lanc_iptu" Then
            ' Selects system 2 titles of exercicio_base that have cddivida and cdsubdivida 0, no
            ' cod_divida and no cancellation date. The street name comes from tb_logradouro and
            ' the rest of the address from tb_cadastro_iptu of the same exercise.
            wno_numero_filter = "SELECT dbo.tb_cadastro_financeiro.sistema,dbo.tb_cadastro_financeiro.contribuinte, dbo.tb_cadastro_financeiro.seqsistema, dbo.tb_cadastro_financeiro.parcela, dbo.tb_cadastro_financeiro.vencimento, dbo.tb_cadastro_financeiro.valor, dbo.tb_cadastro_financeiro.nossonumero, dbo.tb_contribuinte.nome, dbo.tb_logradouro.nome AS endereco, dbo.tb_cadastro_iptu.numero, dbo.tb_cadastro_iptu.bairro, dbo.tb_cadastro_iptu.cep, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla FROM dbo.tb_cadastro_financeiro INNER JOIN dbo.tb_cadastro_iptu ON dbo.tb_cadastro_financeiro.ano = dbo.tb_cadastro_iptu.exercicio AND dbo.tb_cadastro_financeiro.seqsistema = dbo.tb_cadastro_iptu.cadastro INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo INNER JOIN dbo.tb_cidades ON dbo.tb_cadastro_iptu.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_estados ON dbo.tb_cadastro_iptu.uf = dbo.tb_estados.EstadoID WHERE  dbo.tb_cadastro_financeiro.sistema = 2 AND dbo.tb_cadastro_financeiro.ano = " & exercicio_base & " AND dbo.tb_cadastro_financeiro.cddivida = 0 AND dbo.tb_cadastro_financeiro.cdsubdivida = 0 and dbo.tb_cadastro_financeiro.data_cancelamento is null AND dbo.tb_cadastro_financeiro.cod_divida is null "
            ' An empty range box adds no bound, so empty cadastro_ini and cadastro_fin select
            ' every cadastro of the exercise.
            If Not cadastro_ini = "" Then
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.seqsistema >= @cadastro_ini"
            End If
            If Not cadastro_fin = "" Then
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.seqsistema <= @cadastro_fin"
            End If
            ' For baixa, the rows are those with a payment date, or the single payment (or the
            ' instalment in wparcela) already past due, provided nothing was paid. Without baixa,
            ' only rows with no payment date are sent.
            If baixa Then
                If wparcela = "" Then
                    wno_numero_filter = wno_numero_filter & " and (not pagamento is null or (parcela=0 and vencimento < getdate())) and (valor_pago=0 or valor_pago is null)"
                Else
                    wno_numero_filter = wno_numero_filter & " and (not pagamento is null or (parcela=@parcela_ini and vencimento < getdate())) and (valor_pago=0 or valor_pago is null)"
                End If

            Else
                ' Registrations skip anything that already has a payment date.
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.pagamento is null"
            End If
            If parc_unica = True Then
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.parcela = 0"
            End If
            ' wparcela and wparcelafinal bound the instalment number independently, and either may
            ' be empty.
            If Not wparcela = "" Then
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.parcela >= @parcela_ini"
            End If
            If Not wparcelafinal = "" Then
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.parcela <= @parcela_fin"
            End If
            wno_numero_filter = wno_numero_filter & " order by dbo.tb_cadastro_financeiro.seqsistema, dbo.tb_cadastro_financeiro.parcela"
        End If
        ' ISS/TX and TLL share one query over tb_cadastro_fiscal and differ only in sistema 3
        ' versus 4.
        If opcao = "lanc_isstll" Or opcao = "lanc_tll" Then
            If opcao = "lanc_isstll" Then
                wno_numero_filter = "SELECT dbo.tb_cadastro_financeiro.sistema,dbo.tb_cadastro_financeiro.contribuinte, dbo.tb_cadastro_financeiro.seqsistema, dbo.tb_cadastro_financeiro.parcela, dbo.tb_cadastro_financeiro.vencimento, dbo.tb_cadastro_financeiro.valor, dbo.tb_cadastro_financeiro.nossonumero, dbo.tb_contribuinte.nome, dbo.tb_logradouro.nome AS endereco, dbo.tb_cadastro_fiscal.numero, dbo.tb_cadastro_fiscal.bairro, dbo.tb_cadastro_fiscal.cep, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla FROM dbo.tb_cadastro_financeiro INNER JOIN dbo.tb_cadastro_fiscal ON dbo.tb_cadastro_financeiro.seqsistema = dbo.tb_cadastro_fiscal.cadastro INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = dbo.tb_logradouro.codigo INNER JOIN dbo.tb_cidades ON dbo.tb_cadastro_fiscal.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_estados ON dbo.tb_cadastro_fiscal.uf = dbo.tb_estados.EstadoID WHERE dbo.tb_cadastro_financeiro.sistema = 3 AND dbo.tb_cadastro_financeiro.ano = " & exercicio_base & " AND dbo.tb_cadastro_financeiro.cddivida = 0 AND dbo.tb_cadastro_financeiro.cdsubdivida = 0 and dbo.tb_cadastro_financeiro.data_cancelamento is null AND dbo.tb_cadastro_financeiro.cod_divida is null"
            Else
                wno_numero_filter = "SELECT dbo.tb_cadastro_financeiro.sistema,dbo.tb_cadastro_financeiro.contribuinte, dbo.tb_cadastro_financeiro.seqsistema, dbo.tb_cadastro_financeiro.parcela, dbo.tb_cadastro_financeiro.vencimento, dbo.tb_cadastro_financeiro.valor, dbo.tb_cadastro_financeiro.nossonumero, dbo.tb_contribuinte.nome, dbo.tb_logradouro.nome AS endereco, dbo.tb_cadastro_fiscal.numero, dbo.tb_cadastro_fiscal.bairro, dbo.tb_cadastro_fiscal.cep, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla FROM dbo.tb_cadastro_financeiro INNER JOIN dbo.tb_cadastro_fiscal ON dbo.tb_cadastro_financeiro.seqsistema = dbo.tb_cadastro_fiscal.cadastro INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = dbo.tb_logradouro.codigo INNER JOIN dbo.tb_cidades ON dbo.tb_cadastro_fiscal.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_estados ON dbo.tb_cadastro_fiscal.uf = dbo.tb_estados.EstadoID WHERE dbo.tb_cadastro_financeiro.sistema = 4 AND dbo.tb_cadastro_financeiro.ano = " & exercicio_base & " AND dbo.tb_cadastro_financeiro.cddivida = 0 AND dbo.tb_cadastro_financeiro.cdsubdivida = 0 and dbo.tb_cadastro_financeiro.data_cancelamento is null AND dbo.tb_cadastro_financeiro.cod_divida is null"
            End If
            If Not cadastro_ini = "" Then
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.seqsistema >= @cadastro_ini"
            End If
            If Not cadastro_fin = "" Then
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.seqsistema <= @cadastro_fin"
            End If
            If baixa Then
                ' Same baixa rule as for IPTU, except that here an instalment number in wparcela
                ' does not replace the parcela=0 test.
                wno_numero_filter = wno_numero_filter & " and (valor_pago = 0 or valor_pago is null) and (not pagamento is null or (parcela=0 and vencimento < getdate()))"
            Else
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.pagamento is null"
            End If
            If parc_unica = True Then
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.parcela = 0"
            End If
            If Not wparcela = "" Then
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.parcela >= @parcela_ini"
            End If
            If Not wparcelafinal = "" Then
                wno_numero_filter = wno_numero_filter & " and dbo.tb_cadastro_financeiro.parcela <= @parcela_fin"
            End If
            wno_numero_filter = wno_numero_filter & " order by dbo.tb_cadastro_financeiro.seqsistema, dbo.tb_cadastro_financeiro.parcela"
        End If

        ' The loop runs once for every opcao except movimento, which takes three passes driven by
        ' wnopenumero and wusarnossonumero. Pass 1 (both empty) sends tb_nossonumero titles, pass
        ' 2 (wnopenumero S) generates and sends debt-notification slips from tb_codigo_de_barras,
        ' and pass 3 (both S) sends DAMs from tb_dam. All three passes write into the same lots.
        Do
            If opcao = "movimento" Then
                If wnopenumero = "" Then
                    ' Pass 1 takes unpaid titles whose nosso número was generated in the window,
                    ' printed for this collection type and not yet stamped with a remittance
                    ' number. System 1 rows are kept only when cddivida is not 0.
                    wno_numero_filter = "SELECT distinct dbo.tb_nossonumero.sistema,dbo.tb_nossonumero.contribuinte, dbo.tb_nossonumero.seqsistema, dbo.tb_nossonumero.parcela, dbo.tb_nossonumero.vencimento, dbo.tb_nossonumero.valor, dbo.tb_nossonumero.nossonumero, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.logradouro AS endereco, dbo.tb_contribuinte.numero, dbo.tb_contribuinte.bairro, dbo.tb_contribuinte.cep, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla FROM dbo.tb_nossonumero INNER JOIN dbo.tb_contribuinte ON dbo.tb_nossonumero.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_cidades ON dbo.tb_contribuinte.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_estados ON dbo.tb_contribuinte.uf = dbo.tb_estados.EstadoID inner join tb_cadastro_financeiro on tb_nossonumero.contribuinte = tb_cadastro_financeiro.contribuinte and tb_nossonumero.sistema = tb_cadastro_financeiro.sistema and tb_nossonumero.seqsistema = tb_cadastro_financeiro.seqsistema and tb_nossonumero.ano = tb_cadastro_financeiro.ano and tb_nossonumero.mes = tb_cadastro_financeiro.mes and tb_nossonumero.parcela = tb_cadastro_financeiro.parcela and tb_nossonumero.cddivida = tb_cadastro_financeiro.cddivida and tb_nossonumero.cdsubdivida = tb_cadastro_financeiro.cdsubdivida inner join tb_controle_impressao on tb_nossonumero.nossonumero = tb_controle_impressao.nossonumero  WHERE tb_cadastro_financeiro.pagamento is null and (dbo.tb_nossonumero.sistema <> 1 or dbo.tb_nossonumero.cddivida <> 0) and convert(date,dbo.tb_nossonumero.data_geracao) >= @movimentoant and convert(date,dbo.tb_nossonumero.data_geracao) <= @movimento and tb_nossonumero.seq_remessa_registro is null and tb_controle_impressao.id_tipo_arrecadacao=" & id_tipo_arrecadacao

                    If parc_unica = True Then
                        wno_numero_filter = wno_numero_filter & " and dbo.tb_nossonumero.parcela = 0"
                    End If
                    wno_numero_filter = wno_numero_filter & " order by dbo.tb_nossonumero.seqsistema, dbo.tb_nossonumero.parcela"
                Else
                    ' Pass 2 first runs GerarNotificacao for dtmovimento. It then reads slips for
                    ' this collection type created by the current user, with the same description
                    ' text passed to GeraImpressao and a due date on or after dtmovimento.
                    If wusarnossonumero = "" Then
                        'Executar Registros referentes a Notificação de Débitos e Dams
                        GerarNotificacao(dtmovimento, id_tipo_arrecadacao)

                        wno_numero_filter = "SELECT tb_codigo_de_barras.contribuinte,tb_codigo_de_barras.parcela, dbo.tb_codigo_de_barras.vencimento, dbo.tb_codigo_de_barras.valor, dbo.tb_codigo_de_barras.nossonumero, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.logradouro AS endereco, dbo.tb_contribuinte.numero, dbo.tb_contribuinte.bairro, dbo.tb_contribuinte.cep, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla FROM dbo.tb_codigo_de_barras INNER JOIN dbo.tb_contribuinte ON dbo.tb_codigo_de_barras.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_cidades ON dbo.tb_contribuinte.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_estados ON dbo.tb_contribuinte.uf = dbo.tb_estados.EstadoID WHERE dbo.tb_codigo_de_barras.id_tipo_arrecadacao = " & id_tipo_arrecadacao & " and tb_codigo_de_barras.vencimento >= @movimento and tb_codigo_de_barras.descricao_debito='NOTIFICAÇÃO DE DÉBITO(S)' and dbo.tb_codigo_de_barras.id_usuario = " & WkCodUsuario & " order by dbo.tb_codigo_de_barras.id"
                        ' Marks that this query has no @movimentoant placeholder, so the parameter
                        ' block below skips that parameter.
                        wsegmentodam = "S"

                    Else
                        ' Pass 3 reads DAMs of this collection type generated in the window and
                        ' not yet stamped with a remittance number.
                        wno_numero_filter = "SELECT dbo.tb_dam.contribuinte, dbo.tb_dam.vencimento_dam, dbo.tb_dam.valor_sugerido, dbo.tb_dam.nossonumero,dbo.tb_dam.nossonumero_boleto, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.logradouro AS endereco, dbo.tb_contribuinte.numero, dbo.tb_contribuinte.bairro, dbo.tb_contribuinte.cep, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla FROM dbo.tb_dam INNER JOIN dbo.tb_contribuinte ON dbo.tb_dam.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_cidades ON dbo.tb_contribuinte.cidade = dbo.tb_cidades.CidadeID INNER JOIN dbo.tb_estados ON dbo.tb_contribuinte.uf = dbo.tb_estados.EstadoID WHERE dbo.tb_dam.data_geracao >= @movimentoant and dbo.tb_dam.data_geracao <= @movimento and tb_dam.seq_remessa_registro is null and dbo.tb_dam.id_tipo_arrecadacao = " & id_tipo_arrecadacao & " order by dbo.tb_dam.id"
                    End If

                End If
            End If
            ' Each pass builds a new adapter and DataSet, and the previous pass's objects are
            ' dropped at the end of the loop body.
            Dim da As New SqlClient.SqlDataAdapter(wno_numero_filter, conn)

            Dim ds As New DataSet

            ' Allows up to 240 seconds for the large joins.
            da.SelectCommand.CommandTimeout = 240
            ' Each parameter is added only when its placeholder is in the text. The String values
            ' are converted to BigInt when the command executes, so a non-numeric entry makes the
            ' Fill fail.
            If wno_numero_filter.Contains("@nossonumero_ini") Then
                da.SelectCommand.Parameters.Add("@nossonumero_ini", SqlDbType.BigInt).Value = wnossonumero
                da.SelectCommand.Parameters.Add("@nossonumero_fin", SqlDbType.BigInt).Value = wnossonumero1
            End If
            If wno_numero_filter.Contains("@cadastro_ini") Then
                da.SelectCommand.Parameters.Add("@cadastro_ini", SqlDbType.BigInt).Value = cadastro_ini
            End If
            If wno_numero_filter.Contains("@cadastro_fin") Then
                da.SelectCommand.Parameters.Add("@cadastro_fin", SqlDbType.BigInt).Value = cadastro_fin
            End If
            If wno_numero_filter.Contains("@parcela_ini") Then
                da.SelectCommand.Parameters.Add("@parcela_ini", SqlDbType.BigInt).Value = wparcela
            End If
            If wno_numero_filter.Contains("@parcela_fin") Then
                da.SelectCommand.Parameters.Add("@parcela_fin", SqlDbType.BigInt).Value = wparcelafinal
            End If
            ' Every movimento query uses @movimento. @movimentoant is skipped only for the pass-2
            ' query, and wsegmentodam is cleared so pass 3 gets both parameters.
            If opcao = "movimento" Then
                da.SelectCommand.Parameters.Add("@movimento", SqlDbType.Date).Value = dtmovimento
                If Not wsegmentodam = "S" Then
                    da.SelectCommand.Parameters.Add("@movimentoant", SqlDbType.Date).Value = wdataant
                Else
                    wsegmentodam = ""
                End If
            End If
            ' Fill opens and closes conn itself when it is closed.
            da.Fill(ds)
            ' wtotregistro adds every fetched row and drops those skipped for an invalid CPF/CNPJ;
            ' a final 0 causes the file to be deleted.
            wtotregistro = wtotregistro + ds.Tables(0).Rows.Count
            For Each row As DataRow In ds.Tables(0).Rows
                ' When the in-lot sequence passes 88888, the current lot is closed with a trailer
                ' and the lot number advances. The same row then opens the new lot with a fresh
                ' lot header below.
                If wtitulo > 88888 Then
                    wtrailerlote = RegistroTrailerLote240(wbanco, wtitulo, wkValorTotalTitulo, wkQuantidadeTitulo, wlote)
                    witem = witem + 1
                    objwriter.WriteLine(wtrailerlote)

                    wtitulo = 0
                    wlote = wlote + 1
                End If
                ' wtitulo 0 means no lot is open. The lot header is written and segment numbering
                ' restarts at 1.
                If wtitulo = 0 Then
                    If wbanco = "104" Then
                        wheaderlotearquivo = RegistroHeaderLoteCaixa(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wlote, wcod_transmissao, opcao, CDbl(wremessa), wverlayoutlote)
                    ElseIf wbanco = "001" Then
                        wheaderlotearquivo = RegistroHeaderLoteBB(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wlote, wcod_transmissao, opcao, wconta)
                    ElseIf wbanco = "748" Then
                        wheaderlotearquivo = RegistroHeaderLote748(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wlote, wcod_transmissao, opcao, wconta, wremessa)
                    ElseIf wbanco = "237" Then
                        wheaderlotearquivo = RegistroHeaderLote237(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wlote, wcod_transmissao, opcao, wconta, wremessa)
                    Else
                        ' 033 and any code without its own builder use the generic lot header.
                        wheaderlotearquivo = RegistroHeaderLote(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wlote, wcod_transmissao, opcao)
                    End If
                    witem = witem + 1
                    objwriter.WriteLine(wheaderlotearquivo)
                    wtitulo = 1
                End If
                ' Lets the form repaint the status label during long runs.
                My.Application.DoEvents()
                ' Titles whose payer has neither a valid CPF nor a valid CNPJ are left out of the
                ' file. The check returns "S", "N", or "" when the lookup fails, and only "N"
                ' skips the row.
                If VerificaCPFCNPJContribuinte(row("contribuinte")) = "N" Then
                    wtotregistro -= 1

                Else
                    ' Pass 3 (both flags S) takes the DAM's suggested value. Passes 1 and 2 and
                    ' the non-movimento options take valor, or valor_sugerido when CkDam is
                    ' checked.
                    If wnopenumero = "S" And wusarnossonumero = "S" Then

                        FrmRemessaCNAB240.lblstatus.Text = "gerando dam: " & row("nossonumero")
                        wvalorsugerido = row("valor_sugerido")
                    Else
                        If wusarnossonumero = "S" Then
                            FrmRemessaCNAB240.lblstatus.Text = "gerando: " & row("seqsistema")
                        Else
                            FrmRemessaCNAB240.lblstatus.Text = "gerando: " & row("nossonumero")
                        End If
                        ' CkDam rows come from tb_dam, which supplies valor_sugerido instead of
                        ' valor.
                        If FrmRemessaCNAB240.CkDam.Checked = True Then
                            wvalorsugerido = row("valor_sugerido")
                        Else
                            wvalorsugerido = row("valor")
                            ' A single-payment row reloads the discount, fee and instalment count
                            ' for its own system. Those values stay in the variables for later
                            ' rows until another parcela 0 row reloads them.
                            If row("parcela") = 0 Then
                                wdesconto = BuscaDesconto((WkExercicio), row("SISTEMA"))
                                wexpediente = BuscaExpedienteFinanceiro(WkExercicio, row("SISTEMA"))
                                wparc = BuscaQtdParcela(WkExercicio, row("SISTEMA"))
                            End If

                            ' The discount applies only to the single payment and not to the fee.
                            ' With valor 110, fee 10 and discount 5: 110 - 10 = 100, 100 - 5.00 =
                            ' 95, and 95 + 10 = 105.
                            If wdesconto > 0 And row("parcela") = 0 Then
                                If wexpediente <> 0 Then
                                    wvalorsugerido = wvalorsugerido - wexpediente
                                    ' Rounding to 2 places keeps the discount in cents before it
                                    ' is subtracted.
                                    wvalorsugerido = wvalorsugerido - Math.Round(wvalorsugerido / 100 * wdesconto, 2)
                                    wvalorsugerido = wvalorsugerido + wexpediente
                                Else
                                    wvalorsugerido = wvalorsugerido - Math.Round((wvalorsugerido / 100) * wdesconto, 2)
                                End If
                            End If
                        End If
                    End If
                    FrmRemessaCNAB240.lblstatus.Refresh()
                    '***************************************************************
                    'WRITE MOVIMENTO REMESSA
                    '***************************************************************
                    If wnopenumero = "" Or wusarnossonumero = "" Then
                        ' Passes 1 and 2 and all non-movimento options take the due date from the
                        ' row (vencimento_dam for DAMs), unless alteracaovencimento replaces it
                        ' with NovoVencimento. Pass 3 uses the DAM's own due date and instalment 1
                        ' in the else branch.
                        Dim wdatavencimento As Date
                        If alteracaovencimento = False Then
                            If FrmRemessaCNAB240.CkDam.Checked Then
                                wdatavencimento = row("vencimento_dam")
                            Else
                                wdatavencimento = row("vencimento")
                            End If

                        Else
                            ' With alteracaovencimento, every title in the run gets the same
                            ' NovoVencimento.
                            wdatavencimento = NovoVencimento
                        End If

                        ' Each bank has its own P builder; 001 and 237 receive 7 convenio
                        ' characters and the others 6. The account is split into characters 1-9
                        ' and character 10, which is passed as its digit.
                        If wbanco = "104" Then
                            wdetalheP = RegistroDetalhePCaixa(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero"), wdatavencimento, wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), row("parcela"), wlote, opcao, dtmovimento, baixa, alteracaovencimento, alt_valores, wverrecebe_alterar)
                        ElseIf wbanco = "001" Then
                            wdetalheP = RegistroDetalhePBB(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 7), wtitulo, row("nossonumero"), wdatavencimento, wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), row("parcela"), wlote, opcao, dtmovimento, baixa, alteracaovencimento, wconta, alt_valores, wverrecebe_alterar, wsegmento)
                        ElseIf wbanco = "748" Then
                            ' DAMs go to 748 as type DAM with instalment 1, which skips the
                            ' de-para lookup of the formatted nosso número.
                            If FrmRemessaCNAB240.CkDam.Checked Then
                                wdetalheP = RegistroDetalheP748(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero"), wdatavencimento, wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), 1, wlote, opcao, dtmovimento, baixa, alteracaovencimento, alt_valores, wverrecebe_alterar, "DAM")
                            Else
                                wdetalheP = RegistroDetalheP748(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero"), wdatavencimento, wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), row("parcela"), wlote, opcao, dtmovimento, baixa, alteracaovencimento, alt_valores, wverrecebe_alterar, "")
                            End If
                        ElseIf wbanco = "237" Then
                            ' 237 also receives carteira, which feeds its nosso número check
                            ' digit.
                            wdetalheP = RegistroDetalheP237(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 7), wtitulo, row("nossonumero"), wdatavencimento, wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), row("parcela"), wlote, opcao, dtmovimento, baixa, alteracaovencimento, wconta, alt_valores, wverrecebe_alterar, wcarteira)
                        Else
                            If FrmRemessaCNAB240.CkDam.Checked Then
                                wdetalheP = RegistroDetalheP(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero"), wdatavencimento, wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), 1, wlote, opcao, dtmovimento, baixa, alteracaovencimento, alt_valores, wverrecebe_alterar)
                            Else
                                wdetalheP = RegistroDetalheP(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero"), wdatavencimento, wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), row("parcela"), wlote, opcao, dtmovimento, baixa, alteracaovencimento, alt_valores, wverrecebe_alterar)
                            End If
                        End If
                    Else
                        If wbanco = "104" Then
                            wdetalheP = RegistroDetalhePCaixa(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero"), row("vencimento_dam"), wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), 1, wlote, opcao, dtmovimento, baixa, alteracaovencimento, alt_valores, wverrecebe_alterar)
                        ElseIf wbanco = "001" Then
                            wdetalheP = RegistroDetalhePBB(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 7), wtitulo, row("nossonumero"), row("vencimento_dam"), wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), 1, wlote, opcao, dtmovimento, baixa, alteracaovencimento, wconta, alt_valores, wverrecebe_alterar, wsegmento)
                        ElseIf wbanco = 748 Then
                            ' For 748, the pass-3 DAM is sent under its nossonumero_boleto column
                            ' rather than nossonumero.
                            wdetalheP = RegistroDetalheP748(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero_boleto"), row("vencimento_dam"), wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), 1, wlote, opcao, dtmovimento, baixa, alteracaovencimento, alt_valores, wverrecebe_alterar, "DAM")
                        ElseIf wbanco = 237 Then
                            wdetalheP = RegistroDetalheP237(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 7), wtitulo, row("nossonumero"), row("vencimento_dam"), wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), 1, wlote, opcao, dtmovimento, baixa, alteracaovencimento, wconta, alt_valores, wverrecebe_alterar, wcarteira)
                        Else
                            wdetalheP = RegistroDetalheP(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero"), row("vencimento_dam"), wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), 1, wlote, opcao, dtmovimento, baixa, alteracaovencimento, alt_valores, wverrecebe_alterar)
                        End If
                    End If

                    witem = witem + 1
                    objwriter.WriteLine(wdetalheP)

                    ' wtitulo is the segment sequence inside the lot: each P, Q, R or Y line takes
                    ' the current value and then raises it by one.
                    wtitulo = wtitulo + 1
                    ' And binds tighter than Or, so this reads (no date change and bank 033) or
                    ' any bank other than 033; only a 033 date-change file omits Q. The inner test
                    ' then allows Q in baixa files only for 104.
                    If alteracaovencimento = False And wbanco = "033" Or Not wbanco = "033" Then
                        If baixa = False Or wbanco = "104" Then
                            'WRITE SEGMENTO Q - 033
                            If wnopenumero = "" Then
                                ' Pass 1 and the non-movimento options pass the row's cadastro,
                                ' instalment and system. Passes 2 and 3 pass cadastro 0 and system
                                ' 0, which makes RegistroDetalheQ read the address from
                                ' tb_contribuinte.
                                wdetalheQ = RegistroDetalheQ(row("contribuinte"), row("seqsistema"), wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("parcela"), wparc, row("sistema"), wlote, alt_valores, baixa, alteracaovencimento)
                            Else
                                'registro de DAM em imobiliario
                                wdetalheQ = RegistroDetalheQ(row("contribuinte"), 0, wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, 1, 1, 0, wlote, alt_valores, baixa, alteracaovencimento)
                            End If

                            witem = witem + 1

                            objwriter.WriteLine(wdetalheQ)

                            wtitulo = wtitulo + 1
                        End If
                    End If
                    ' R and Y lines and the lot totals are produced only for plain registrations;
                    ' baixa, date-change and value-change files carry P and, where allowed above,
                    ' Q.
                    If baixa = False And alteracaovencimento = False And alt_valores = False Then
                        'WRITE MOVIMENTO REMESSA
                        If wnopenumero = "" Or wusarnossonumero = "" Then
                            If wbanco = "104" Then
                                wdetalhearquivo = RegistroDetalheRCaixa(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero"), row("vencimento"), wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), row("parcela"), wlote, opcao, exercicio_base, wdesconto, alt_valores, baixa, alteracaovencimento)
                            Else
                                wdetalhearquivo = RegistroDetalheR(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero"), row("vencimento"), wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), row("parcela"), wlote, opcao, exercicio_base, wdesconto, alt_valores, baixa, alteracaovencimento, wsegmento)
                            End If
                        Else
                            If wbanco = "104" Then
                                wdetalhearquivo = RegistroDetalheRCaixa(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero"), row("vencimento_dam"), wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), 1, wlote, opcao, exercicio_base, wdesconto, alt_valores, baixa, alteracaovencimento)
                            Else
                                wdetalhearquivo = RegistroDetalheR(wbanco, wcnpjentidade, wagencia, Mid(wconvenio, 1, 6), wtitulo, row("nossonumero"), row("vencimento_dam"), wvalorsugerido, Mid(wconta, 1, 9), Mid(wconta, 10, 1), 1, wlote, opcao, exercicio_base, wdesconto, alt_valores, baixa, alteracaovencimento, wsegmento)

                            End If

                        End If
                        witem = witem + 1
                        objwriter.WriteLine(wdetalhearquivo)

                        ' Only titles that get an R line count toward the lot amount and title
                        ' count.
                        wkQuantidadeRegistroLote = wkQuantidadeRegistroLote + 1
                        wkValorTotalTitulo += wvalorsugerido
                        wkQuantidadeTitulo += 1

                        wtitulo = wtitulo + 1
                    End If
                    If baixa = False And alteracaovencimento = False And alt_valores = False Then
                        ' Y carries the collection type's chaveAleatoria and is skipped when the
                        ' segment setting is HIBRIDO.
                        If wchaveAleatoria <> "" And Not wsegmento = "HIBRIDO" Then
                            wdetalharquivoY = RegistroDetalheY(wbanco, wtitulo, wlote, wchaveAleatoria)
                            witem = witem + 1
                            objwriter.WriteLine(wdetalharquivoY)

                            wkQuantidadeRegistroLote = wkQuantidadeRegistroLote + 1

                            wtitulo = wtitulo + 1
                        End If

                    End If
                End If

            Next

            ' Leaves the loop unless this is movimento with a pass still pending. Otherwise it
            ' advances the pass flags: after pass 1 wnopenumero becomes S, and after pass 2
            ' wusarnossonumero becomes S.
            If Not (opcao = "movimento" And (wnopenumero = "" Or wusarnossonumero = "")) Then
                Exit Do

            Else
                ' Order matters here. wusarnossonumero is set from the old wnopenumero before
                ' wnopenumero changes, so pass 1 is followed by pass 2 rather than going straight
                ' to pass 3.
                If Not wnopenumero = "" Then
                    wusarnossonumero = "S"
                End If
                If wnopenumero = "" Then wnopenumero = "S"

                ' Dropping the adapter and DataSet lets the next pass build its own query objects.
                da = Nothing
                ds = Nothing
            End If

        Loop

        '***************************************************************
        If (wbanco = "104" Or wbanco = "001" Or wbanco = "237") Then
            ' Banks 104, 001 and 237 add one to the lot count here. RegistroTrailerLote240 adds
            ' the same one itself for 748, and 033 gets the bare value. One title with P, Q and R
            ' leaves wtitulo at 4, so 033 writes 4 and the other banks 5.
            wtitulo = wtitulo + 1
        End If
        ' The last lot is closed here with the amount and title count accumulated during the run.
        wtrailerlote = RegistroTrailerLote240(wbanco, wtitulo, wkValorTotalTitulo, wkQuantidadeTitulo, wlote)
        witem = witem + 1
        objwriter.WriteLine(wtrailerlote)
        ' witem is raised before the file trailer is built, so the total includes that trailer.
        ' Header, lot header, P, Q, R and lot trailer plus the file trailer give 7.
        witem = witem + 1
        wtrailerarquivoarquivo = RegistroTrailerArquivo240(wbanco, witem, wlote)
        objwriter.WriteLine(wtrailerarquivoarquivo)
        Finally
            ' Closing flushes and releases the file, so it can be deleted below or handed to the
            ' bank.
            objwriter.Close()
        End Try
        ' An empty run deletes the file, shows a message and records no sequence, so the same
        ' remittance number is offered next time when TxtRemessa is cleared.
        If wtotregistro = 0 Then
            My.Computer.FileSystem.DeleteFile(wnomearquivomovimento)
            MsgBox("Nenhum registro encontrado para geração!")
        Else
            ' GRAVAR SEQUENCIAL PARA A EMPRESA
            If baixa = False Then
                ' Only registrations stamp the source rows. movimento stamps both tb_nossonumero
                ' and tb_dam (tipo "dam" takes the tb_dam branch of AtualizarSeqRemessa) with the
                ' same window used for selection.
                If opcao = "movimento" Then
                    AtualizarSeqRemessa("nossonumero", dtmovimento, wdataant, CDbl(wremessa), id_tipo_arrecadacao)
                    AtualizarSeqRemessa("dam", dtmovimento, wdataant, CDbl(wremessa), id_tipo_arrecadacao)
                End If

                If opcao = "lanc_iptu" Then
                    AtualizarSeqRemessa("lanc_iptu", dtmovimento, wdataant, CDbl(wremessa), id_tipo_arrecadacao)
                End If
                If opcao = "lanc_isstll" Then
                    AtualizarSeqRemessa("lanc_isstll", dtmovimento, wdataant, CDbl(wremessa), id_tipo_arrecadacao)
                End If
                If opcao = "lanc_tll" Then
                    AtualizarSeqRemessa("lanc_tll", dtmovimento, wdataant, CDbl(wremessa), id_tipo_arrecadacao)
                End If
            End If
            ' Logging the file is what advances the next value from BuscaSequencial, and it also
            ' happens for baixa files. A logging failure is reported, but the file stays in place.
            If GravarSequencial(wbanco, "remessa240", wconvenio, CDbl(wremessa), cadastro_ini, cadastro_fin, opcao, dtmovimento) = "" Then
                MsgBox("Arquivo Gerado com Sucesso, caminho do arquivo: " & wnomearquivomovimento)
            Else
                ' The file exists at this point, but with no log row the next run will compute the
                ' same remittance number when TxtRemessa is empty.
                MsgBox("Arquivo gerado, mas a sequência da remessa " & wremessa & " não foi registrada! Caminho do arquivo: " & wnomearquivomovimento)
            End If
        End If


        ' Reached both after a written file and after an empty run.
        Return ""
    End Function

    ''' <summary>
    ''' Builds the file header for bank 033 from fixed pieces: the CNPJ padded to 15, the
    ''' transmission code padded to 15, the firm name cut or padded to 30, the bank name, today's
    ''' date and the remittance number padded to 6. PadLeft never truncates, so a longer CNPJ or
    ''' code, or a number above 999999, makes the line longer than 240 and returns the Erro text.
    ''' </summary>
    Public Function RegistroHeader(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal sequencia As Double, ByVal codigo_transmissao As String)

        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header"
        End If

        wlinha = banco
        wlinha &= "0000"
        wlinha &= "0"
        wlinha &= Space(8)
        Dim wtipo As Integer = 2      ' pessoa juridica
        wlinha &= CStr(wtipo)
        wlinha &= cnpj_pref.PadLeft(15, "0"c)
        Dim wcodigo_transmissao As String = codigo_transmissao
        wcodigo_transmissao = wcodigo_transmissao.PadLeft(15, "0"c)
        wlinha &= wcodigo_transmissao
        wlinha &= Space(25)
        ' Mid cuts the firm name at 30 and PadRight fills short names, so the field is 30
        ' characters whatever the stored length.
        Dim wrazao As String = Mid(WkDescricaoFirma, 1, 30)
        wrazao = wrazao.PadRight(30, " "c)
        wlinha &= wrazao
        Dim wnome_banco As String = Mid("Banco Santander", 1, 30)
        wnome_banco = wnome_banco.PadRight(30, " "c)
        wlinha &= wnome_banco
        wlinha &= Space(10)
        wlinha &= "1"
        wlinha &= Now.ToString("ddMMyyyy")
        wlinha &= Space(6)
        ' CStr of a whole Double has no decimals, so remittance 42 becomes 000042.
        Dim wsequencia As String = CStr(sequencia)
        wsequencia = wsequencia.PadLeft(6, "0"c)
        wlinha &= wsequencia
        wlinha &= "040"
        wlinha &= Space(74)
        ' Widths add up as 3+4+1+8+1+15+15+25+30+30+10+1+8+6+6+3+74 = 240 when every variable
        ' field fits its width.
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Header Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the file header for bank 104. The agency field is six characters: a five-character
    ''' agency gets a leading 0 (12345 gives 012345), and any other gets a leading 0, its first four
    ''' characters and a trailing 0 (1234 gives 012340). The layout version defaults to 101 when
    ''' ver_layout_arq is empty; a version that is not 3 characters breaks the 240 total.
    ''' </summary>
    Public Function RegistroHeaderCaixa(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal sequencia As Double, ByVal codigo_transmissao As String, ByVal ver_layout_arq As String)

        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header"
        End If

        wlinha = banco
        wlinha &= "0000"
        wlinha &= "0"
        wlinha &= Space(9)
        Dim wtipo As Integer = 2      ' pessoa juridica
        wlinha &= CStr(wtipo)
        wlinha &= cnpj_pref.PadLeft(14, "0"c)
        wlinha &= "00000000000000000000"
        If Len(agencia_dig) = 5 Then
            agencia_dig = "0" & Mid(agencia_dig, 1, 5)
            wlinha &= agencia_dig
        Else
            agencia_dig = "0" & Mid(agencia_dig, 1, 4) & "0"
            wlinha &= agencia_dig
        End If
        Dim wcodigo_transmissao As String = codigo_transmissao
        ' Pads the 104 transmission code (first 6 convenio characters) to its 6-character field.
        wcodigo_transmissao = wcodigo_transmissao.PadLeft(6, "0"c)
        wlinha &= wcodigo_transmissao
        wlinha &= "00000000"
        Dim wrazao As String = Mid(WkDescricaoFirma, 1, 30)
        wrazao = wrazao.PadRight(30, " "c)
        wlinha &= wrazao
        Dim wnome_banco As String = Mid("CAIXA ECONOMICA FEDERAL", 1, 30)
        wnome_banco = wnome_banco.PadRight(30, " "c)
        wlinha &= wnome_banco
        wlinha &= Space(10)
        wlinha &= "1"
        wlinha &= Now.ToString("ddMMyyyy")
        wlinha &= Now.ToString("HHmmyy")
        Dim wsequencia As String = CStr(sequencia)
        wsequencia = wsequencia.PadLeft(6, "0"c)
        wlinha &= wsequencia

        If Not ver_layout_arq = "" Then
            wlinha &= ver_layout_arq
        Else
            wlinha &= "101"
        End If
        wlinha &= "00000"
        wlinha &= Space(20)
        wlinha &= "REMESSA-PRODUCAO" & Space(4)
        wlinha &= Space(29)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Header Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the file header for bank 748. The account must contain a dash: the part before it is
    ''' padded to 12 and the first character after it is appended, so 12345-6 gives 0000000123456.
    ''' Without a dash those 13 characters are missing and the length check returns the Erro text.
    ''' The agency gets a leading 0, its first four characters and a trailing space, and the layout
    ''' version defaults to 081.
    ''' </summary>
    Public Function RegistroHeader748(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal sequencia As Double, ByVal codigo_transmissao As String, ByVal ver_layout_arq As String, ByVal conta As String)

        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header"
        End If

        wlinha = banco
        wlinha &= "0000"
        wlinha &= "0"
        wlinha &= Space(9)
        Dim wtipo As Integer = 2      ' pessoa juridica
        wlinha &= CStr(wtipo)
        wlinha &= cnpj_pref.PadLeft(14, "0"c)

        wlinha &= Space(20)
        agencia_dig = "0" & Mid(agencia_dig, 1, 4) & " "
        wlinha &= agencia_dig
        Dim wtraco As Integer = 0

        wtraco = InStr(conta, "-")
        If wtraco > 0 Then
            Dim wct As String = Mid(conta, 1, wtraco - 1)
            Dim wdg As String = Mid(conta, wtraco + 1, 1)
            wct = wct.PadLeft(12, "0"c) & wdg
            wlinha &= wct
        End If
        wlinha &= Space(1)
        Dim wrazao As String = ""
        wrazao = Mid(WkDescricaoFirma, 1, 30)
        ' Only the 748 file header and the 748 lot header upper-case the firm name.
        wrazao = wrazao.PadRight(30, " "c).ToUpper
        wlinha &= wrazao
        Dim wnome_banco As String = Mid("SICREDI", 1, 30)
        wnome_banco = wnome_banco.PadRight(30, " "c)
        wlinha &= wnome_banco
        wlinha &= Space(10)
        wlinha &= "1"
        wlinha &= Now.ToString("ddMMyyyy")
        wlinha &= Now.ToString("HHmmyy")
        Dim wsequencia As String = CStr(sequencia)
        wsequencia = wsequencia.PadLeft(6, "0"c)
        wlinha &= wsequencia
        If Not ver_layout_arq = "" Then
            wlinha &= ver_layout_arq
        Else
            wlinha &= "081"
        End If
        wlinha &= "01600"
        wlinha &= Space(20)
        wlinha &= Space(20)
        wlinha &= Space(29)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Header Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the file header for bank 001. The agency is characters 1-4 plus character 6, padded
    ''' to 6 (1234-5 gives 012345). The account drops its second-to-last character before padding to
    ''' 13 (12345-6 gives 0000000123456). Both steps assume a separator in that position, and an
    ''' account shorter than 2 characters makes Mid throw. The 20-character transmission code fills
    ''' its field exactly.
    ''' </summary>
    Public Function RegistroHeaderBB(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal sequencia As Double, ByVal codigo_transmissao As String, ByVal conta_corrente As String)

        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header"
        End If

        wlinha = banco
        wlinha &= "0000"
        wlinha &= "0"
        wlinha &= Space(9)
        Dim wtipo As Integer = 2      ' pessoa juridica
        wlinha &= CStr(wtipo)
        wlinha &= cnpj_pref.PadLeft(14, "0"c)
        Dim wcodigo_transmissao As String = codigo_transmissao
        wcodigo_transmissao = wcodigo_transmissao.PadLeft(20, "0"c)
        wlinha &= wcodigo_transmissao
        Dim wagencia As String = Mid(agencia_dig, 1, 4) & Mid(agencia_dig, 6, 1)
        wagencia = wagencia.PadLeft(6, "0"c)
        wlinha &= wagencia
        Dim wTamanho As Integer = Len(conta_corrente)
        Dim WContaCorrente As String = Mid(conta_corrente, 1, wTamanho - 2) & Mid(conta_corrente, wTamanho, 1)
        WContaCorrente = WContaCorrente.PadLeft(13, "0"c)
        wlinha &= WContaCorrente
        wlinha &= Space(1)
        ' The firm name is stripped of accents for this bank before being cut to 30.
        Dim wrazao As String = Mid(objUtils.RemoveAcentos(WkDescricaoFirma), 1, 30)
        wrazao = wrazao.PadRight(30, " "c)
        wlinha &= wrazao
        Dim wnome_banco As String = Mid("BANCO DO BRASIL S.A.", 1, 30)
        wnome_banco = wnome_banco.PadRight(30, " "c)
        wlinha &= wnome_banco
        wlinha &= Space(10)
        wlinha &= "1"
        wlinha &= Now.ToString("ddMMyyyy")
        wlinha &= Now.ToString("HHmmyy")
        Dim wsequencia As String = CStr(sequencia)
        wsequencia = wsequencia.PadLeft(6, "0"c)
        wlinha &= wsequencia
        wlinha &= "040"
        wlinha &= Space(74)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Header Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the file header for bank 237 with the same agency and account handling as the 001
    ''' header. The convenio is padded to 20 as the transmission code, the firm name keeps its
    ''' accents, and the layout version is fixed at 084.
    ''' </summary>
    Public Function RegistroHeader237(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal sequencia As Double, ByVal codigo_transmissao As String, ByVal conta_corrente As String)

        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header"
        End If

        wlinha = banco
        wlinha &= "0000"
        wlinha &= "0"
        wlinha &= Space(9)
        Dim wtipo As Integer = 2      ' pessoa juridica
        wlinha &= CStr(wtipo)
        wlinha &= cnpj_pref.PadLeft(14, "0"c)
        Dim wcodigo_transmissao As String = codigo_transmissao
        wcodigo_transmissao = wcodigo_transmissao.PadLeft(20, "0"c)
        wlinha &= wcodigo_transmissao
        Dim wagencia As String = Mid(agencia_dig, 1, 4) & Mid(agencia_dig, 6, 1)
        wagencia = wagencia.PadLeft(6, "0"c)
        wlinha &= wagencia
        Dim wTamanho As Integer = Len(conta_corrente)
        Dim WContaCorrente As String = Mid(conta_corrente, 1, wTamanho - 2) & Mid(conta_corrente, wTamanho, 1)
        WContaCorrente = WContaCorrente.PadLeft(13, "0"c)
        wlinha &= WContaCorrente
        wlinha &= Space(1)
        Dim wrazao As String = Mid(WkDescricaoFirma, 1, 30)
        wrazao = wrazao.PadRight(30, " "c)
        wlinha &= wrazao
        Dim wnome_banco As String = Mid("BRADESCO", 1, 30)
        wnome_banco = wnome_banco.PadRight(30, " "c)
        wlinha &= wnome_banco
        wlinha &= Space(10)
        wlinha &= "1"
        wlinha &= Now.ToString("ddMMyyyy")
        wlinha &= Now.ToString("HHmmyy")
        Dim wsequencia As String = CStr(sequencia)
        wsequencia = wsequencia.PadLeft(6, "0"c)
        wlinha &= wsequencia
        wlinha &= "084"
        wlinha &= "01600"
        wlinha &= Space(69)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Header Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the lot header for bank 033 and any code without its own builder. It writes the CNPJ
    ''' padded to 15, then 20 spaces and the transmission code unpadded, so only a 15-character code
    ''' keeps the line at 240; the 033 code from exportar is 4 + 11.
    ''' </summary>
    Public Function RegistroHeaderLote(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal numero_lote As String, ByVal codigo_transmissao As String, ByVal tipo_geracao As String)

        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "1"
        wlinha &= "R"
        wlinha &= "01"
        wlinha &= Space(2)
        wlinha &= "030"
        wlinha &= Space(1)
        Dim wtipo As Integer = 2
        wlinha &= CStr(wtipo)
        cnpj_pref = cnpj_pref.PadLeft(15, "0"c)

        wlinha &= cnpj_pref
        wlinha &= Space(20)
        wlinha &= codigo_transmissao
        wlinha &= Space(5)
        Dim wrazao As String = Mid(WkDescricaoFirma, 1, 30)
        wrazao = wrazao.PadRight(30, " "c)
        wlinha &= wrazao
        wlinha &= Space(40)
        wlinha &= Space(40)
        ' This generic lot header writes a fixed remittance field of 00000001, whatever the file's
        ' remittance number.
        Dim wnumero_remessa As String = "1"
        wnumero_remessa = wnumero_remessa.PadLeft(8, "0"c)
        wlinha &= wnumero_remessa
        wlinha &= Now.ToString("ddMMyyyy")
        wlinha &= Space(41)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Header Lote Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the lot header for bank 748, with the same agency and dashed-account handling as the
    ''' 748 file header. It writes the actual remittance number padded to 8.
    ''' </summary>
    Public Function RegistroHeaderLote748(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal numero_lote As String, ByVal codigo_transmissao As String, ByVal tipo_geracao As String, ByVal conta_corrente As String, ByVal numero_remessa As Integer)

        'SICREDI
        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If
        Dim wsequenciaremessa As String = ""
        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "1"
        wlinha &= "R"
        wlinha &= "01"
        wlinha &= Space(2)
        wlinha &= "040"
        wlinha &= Space(1)
        Dim wtipo As Integer = 2
        wlinha &= CStr(wtipo)
        cnpj_pref = cnpj_pref.PadLeft(15, "0"c)

        wlinha &= cnpj_pref
        wlinha &= Space(20)
        agencia_dig = "0" & Mid(agencia_dig, 1, 4) & " "
        wlinha &= agencia_dig
        Dim wtraco As Integer = 0

        wtraco = InStr(conta_corrente, "-")
        If wtraco > 0 Then
            Dim wct As String = Mid(conta_corrente, 1, wtraco - 1)
            Dim wdg As String = Mid(conta_corrente, wtraco + 1, 1)
            wct = wct.PadLeft(12, "0"c) & wdg
            wlinha &= wct
        End If
        wlinha &= Space(1)

        Dim wrazao As String = Mid(WkDescricaoFirma, 1, 30)
        wrazao = wrazao.PadRight(30, " "c)
        wlinha &= wrazao.ToUpper
        wlinha &= Space(40)
        wlinha &= Space(40)
        ' numero_remessa is an Integer, so the String from exportar is converted at the call and
        ' must be numeric; 42 becomes 00000042 here.
        wsequenciaremessa = numero_remessa
        wsequenciaremessa = wsequenciaremessa.PadLeft(8, "0"c)
        wlinha &= wsequenciaremessa

        wlinha &= Now.ToString("ddMMyyyy")
        wlinha &= "00000000"

        wlinha &= Space(33)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Header Lote Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the lot header for bank 001. The 20-character transmission code from exportar is
    ''' written unpadded, agency and account follow the 001 file header rules, the accent-free firm
    ''' name is used, and the lot remittance field is fixed at 00000001.
    ''' </summary>
    Public Function RegistroHeaderLoteBB(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal numero_lote As String, ByVal codigo_transmissao As String, ByVal tipo_geracao As String, ByVal conta_corrente As String)

        'BB
        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "1"
        wlinha &= "R"
        wlinha &= "01"
        wlinha &= Space(2)
        wlinha &= "030"
        wlinha &= Space(1)
        Dim wtipo As Integer = 2
        wlinha &= CStr(wtipo)
        cnpj_pref = cnpj_pref.PadLeft(15, "0"c)
        wlinha &= cnpj_pref
        wlinha &= codigo_transmissao
        Dim wagencia As String = Mid(agencia_dig, 1, 4) & Mid(agencia_dig, 6, 1)
        wagencia = wagencia.PadLeft(6, "0"c)
        wlinha &= wagencia
        Dim wTamanho As Integer = Len(conta_corrente)
        Dim WContaCorrente As String = Mid(conta_corrente, 1, wTamanho - 2) & Mid(conta_corrente, wTamanho, 1)
        WContaCorrente = WContaCorrente.PadLeft(13, "0"c)
        wlinha &= WContaCorrente
        wlinha &= Space(1)
        Dim wrazao As String = Mid(objUtils.RemoveAcentos(WkDescricaoFirma), 1, 30)
        wrazao = wrazao.PadRight(30, " "c)
        wlinha &= wrazao
        wlinha &= Space(40)
        wlinha &= Space(40)
        Dim wnumero_remessa As String = "1"
        wnumero_remessa = wnumero_remessa.PadLeft(8, "0"c)
        wlinha &= wnumero_remessa
        wlinha &= Now.ToString("ddMMyyyy")
        wlinha &= Space(41)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Header Lote Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the lot header for bank 237. It pads the transmission code (the convenio) to 20,
    ''' writes the remittance number padded to 8, and uses the 001-style agency and account fields.
    ''' </summary>
    Public Function RegistroHeaderLote237(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal numero_lote As String, ByVal codigo_transmissao As String, ByVal tipo_geracao As String, ByVal conta_corrente As String, ByVal numero_remessa As Integer)

        'BRADESCO
        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "1"
        wlinha &= "R"
        wlinha &= "01"
        wlinha &= Space(2)
        wlinha &= "042"
        wlinha &= Space(1)
        Dim wtipo As Integer = 2
        wlinha &= CStr(wtipo)
        cnpj_pref = cnpj_pref.PadLeft(15, "0"c)
        wlinha &= cnpj_pref
        wlinha &= codigo_transmissao.PadLeft(20, "0"c)
        Dim wagencia As String = Mid(agencia_dig, 1, 4) & Mid(agencia_dig, 6, 1)
        wagencia = wagencia.PadLeft(6, "0"c)
        wlinha &= wagencia
        Dim wTamanho As Integer = Len(conta_corrente)
        Dim WContaCorrente As String = Mid(conta_corrente, 1, wTamanho - 2) & Mid(conta_corrente, wTamanho, 1)
        WContaCorrente = WContaCorrente.PadLeft(13, "0"c)
        wlinha &= WContaCorrente
        wlinha &= Space(1)
        Dim wrazao As String = Mid(WkDescricaoFirma, 1, 30)
        wrazao = wrazao.PadRight(30, " "c)
        wlinha &= wrazao
        wlinha &= Space(40)
        wlinha &= Space(40)
        Dim wnumero_remessa As String = CStr(numero_remessa)
        wnumero_remessa = wnumero_remessa.PadLeft(8, "0"c)
        wlinha &= wnumero_remessa
        wlinha &= Now.ToString("ddMMyyyy")
        wlinha &= "00000000"
        wlinha &= Space(33)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Header Lote Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the lot header for bank 104. The transmission code is written twice, before and after
    ''' the agency, so it must be exactly 6 characters for the 240 total. The layout version
    ''' defaults to 060, and the remittance number is padded to 8.
    ''' </summary>
    Public Function RegistroHeaderLoteCaixa(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal numero_lote As String, ByVal codigo_transmissao As String, ByVal tipo_geracao As String, ByVal sequencia As Double, ByVal ver_lote As String)

        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "1"
        wlinha &= "R"
        wlinha &= "01"
        wlinha &= "00"
        If Not ver_lote = "" Then
            wlinha &= ver_lote
        Else
            wlinha &= "060"
        End If
        wlinha &= Space(1)
        Dim wtipo As Integer = 2
        wlinha &= CStr(wtipo)
        cnpj_pref = cnpj_pref.PadLeft(15, "0"c)

        wlinha &= cnpj_pref
        wlinha &= codigo_transmissao
        wlinha &= "00000000000000"
        If Len(agencia_dig) = 5 Then
            agencia_dig = "0" & Mid(agencia_dig, 1, 5)
            wlinha &= agencia_dig
        Else
            agencia_dig = "0" & Mid(agencia_dig, 1, 4) & "0"
            wlinha &= agencia_dig
        End If

        wlinha &= codigo_transmissao
        wlinha &= "00000000"
        Dim wrazao As String = Mid(WkDescricaoFirma, 1, 30)
        wrazao = wrazao.PadRight(30, " "c)
        wlinha &= wrazao
        wlinha &= Space(40)
        wlinha &= Space(40)
        ' CStr of the Double remittance number padded to 8, so 42 gives 00000042.
        Dim wnumero_remessa As String = CStr(sequencia)
        wnumero_remessa = wnumero_remessa.PadLeft(8, "0"c)
        wlinha &= wnumero_remessa
        wlinha &= Now.ToString("ddMMyyyy")
        wlinha &= "00000000"
        wlinha &= Space(33)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Header Lote Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the P segment for bank 033 and any code without its own builder: lot, in-lot
    ''' sequence, movement code, agency and account, nosso número with its check digit, due date,
    ''' value and issue date. The account is written twice as 9 digits plus digito_cc. The digit is
    ''' required, so the account string exportar splits must have a tenth character.
    ''' </summary>
    Public Function RegistroDetalheP(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal n_sequencia As String, ByVal nosso_numero As String, ByVal vencto_titulo As Date, ByVal valor_nominal As Decimal, ByVal conta As String, ByVal digito_cc As String, ByVal parcela As Integer, ByVal numero_lote As String, ByVal opcao As String, ByVal dtmovimento As Date, ByVal baixa As Boolean, ByVal alteracao As Boolean, ByVal alt_valores As Boolean, ByVal recebe_aposvencto As String)

        'SANTANDER
        Dim wlinha As String = ""
        Dim wnumerobloqueto As String = ""
        Dim objBarra As New dbBarra033_240REG

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "3"
        n_sequencia = n_sequencia.PadLeft(5, "0"c)
        wlinha &= n_sequencia
        wlinha &= "P"
        wlinha &= Space(1)
        ' Movement code selection shared by every P, Q and R builder. baixa gives 02; otherwise a
        ' due-date change gives 06, a value change 47, and a new registration 01. alteracao takes
        ' precedence over alt_valores when both are set.
        If Not baixa Then
            If alteracao = True Then
                wlinha &= "06"
            Else
                If alt_valores = True Then
                    wlinha &= "47"
                Else
                    wlinha &= "01"
                End If
            End If
        Else
            wlinha &= "02"
        End If
        ' PadLeft does not cut, so an agency longer than 4 characters lengthens the line and ends
        ' in the Erro text.
        agencia_dig = agencia_dig.PadLeft(4, "0"c)
        wlinha &= agencia_dig
        wlinha &= "0"
        conta = conta.PadLeft(9, "0"c)
        wlinha &= conta
        ' An empty digit stops this segment with a message and the Erro text.
        If digito_cc = "" Then
            MsgBox("Digito verificador da conta inválida!")
            Return "Erro - Digito verificador da conta inválida!"
        End If
        wlinha &= digito_cc
        conta = conta.PadLeft(9, "0"c)
        wlinha &= conta
        wlinha &= digito_cc
        wlinha &= Space(2)

        ' The check digit from objBarra is appended before padding to 13, so nosso número 123 with
        ' digit d becomes 0000000000123d.
        wnumerobloqueto = nosso_numero & objBarra.DigNossoNumeroBanespa(nosso_numero)
        Dim wnossonumero As String = wnumerobloqueto
        wnossonumero = wnossonumero.PadLeft(13, "0"c)
        wlinha &= wnossonumero
        wlinha &= "5"
        wlinha &= "1"
        wlinha &= "1"
        wlinha &= Space(2)
        Dim WNossoNumeroFormatado As String = ""
        ' The plain nosso número is also written as the 15-character zero-padded document number
        ' and, later, as the 25-character free field.
        WNossoNumeroFormatado = nosso_numero.PadLeft(15, "0"c)
        wlinha &= WNossoNumeroFormatado
        wlinha &= vencto_titulo.ToString("ddMMyyyy")
        Dim wvalortit As String = ""

        ' The field is in cents only when CStr renders the Decimal with two decimals and a comma
        ' separator: 123.45 becomes 123,45, then 12345, then 000000000012345.
        wvalortit = Replace(Trim(CStr(valor_nominal)), ",", "")
        wvalortit = wvalortit.PadLeft(15, "0"c)
        wlinha &= wvalortit
        agencia_dig = agencia_dig.PadLeft(4, "0"c)
        wlinha &= agencia_dig
        wlinha &= "0"
        wlinha &= Space(1)
        wlinha &= "02"
        wlinha &= "N"
        '22/01/2020 - alterado para NOW ao invés de dtmovimento por conta do Itaú, não aceita o movimento como sendo o dia atual
        If opcao = "movimento" Then
            ' movimento files carry dtmovimento as the issue date, and the other options carry
            ' today's date.
            wlinha &= dtmovimento.ToString("ddMMyyyy")
        Else
            wlinha &= Now.ToString("ddMMyyyy")
        End If

        'verificar a opção de recebimento de parcelas após o vencimento
        If WkCodFirma = 16 Or WkCodFirma = 90 Then
            wlinha &= "3"
            wlinha &= "00000000"
            wlinha &= "000000000000000"
        Else
            ' Outside the listed firm codes, instalments (parcela > 0) get code 2 with the due
            ' date and a fixed 15-digit amount, while the single payment gets code 3 with zeros.
            If parcela > 0 Then
                wlinha &= "2"
                wlinha &= vencto_titulo.ToString("ddMMyyyy")
            Else
                wlinha &= "3"
                wlinha &= "00000000"
            End If
            If parcela > 0 Then
                wlinha &= "000000000100000"
            Else
                wlinha &= "000000000000000"
            End If
        End If

        wlinha &= "0"
        wlinha &= "00000000"
        wlinha &= "000000000000000"
        wlinha &= "000000000000000"
        wlinha &= "000000000000000"
        Dim wcpfcnpjRegP As String = ""

        wcpfcnpjRegP = nosso_numero.PadRight(25, " "c)
        wlinha &= wcpfcnpjRegP
        wlinha &= "0"
        wlinha &= "00"
        wlinha &= "2"
        wlinha &= "000"
        wlinha &= "00"
        wlinha &= Space(11)
        ' Widths sum to 240 only when the agency is 4 characters, the account digit 1, and nosso
        ' número plus digit at most 13.
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Detalhe P Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the P segment for bank 748. Agency and account follow the 748 header rules, so the
    ''' account needs a dash. The 20-character nosso número field holds the formatted number from
    ''' tb_nossonumero_depara, or the nosso número itself for DAMs. The document number and free
    ''' field carry the plain nosso número right-padded with spaces.
    ''' </summary>
    Public Function RegistroDetalheP748(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal n_sequencia As String, ByVal nosso_numero As String, ByVal vencto_titulo As Date, ByVal valor_nominal As Decimal, ByVal conta As String, ByVal digito_cc As String, ByVal parcela As Integer, ByVal numero_lote As String, ByVal opcao As String, ByVal dtmovimento As Date, ByVal baixa As Boolean, ByVal alteracao As Boolean, ByVal alt_valores As Boolean, ByVal recebe_aposvencto As String, ByVal tipo As String)

        'SICREDI
        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "3"
        n_sequencia = n_sequencia.PadLeft(5, "0"c)
        wlinha &= n_sequencia
        wlinha &= "P"
        wlinha &= Space(1)
        If Not baixa Then
            If alteracao = True Then
                wlinha &= "06"
            Else
                If alt_valores = True Then
                    wlinha &= "47"
                Else
                    wlinha &= "01"
                End If
            End If
        Else
            wlinha &= "02"
        End If
        agencia_dig = "0" & Mid(agencia_dig, 1, 4) & " "
        wlinha &= agencia_dig
        Dim wtraco As Integer = 0

        wtraco = InStr(conta, "-")
        If wtraco > 0 Then
            Dim wct As String = Mid(conta, 1, wtraco - 1)
            Dim wdg As String = Mid(conta, wtraco + 1, 1)
            wct = wct.PadLeft(12, "0"c) & wdg
            wlinha &= wct
        End If
        wlinha &= Space(1)
        Dim wnumeroDepara As String = ""
        If tipo = "DAM" Then
            wnumeroDepara = nosso_numero
        Else
            ' The lookup matches bank, due-date year, nosso número, due date and value. For a
            ' due-date change the date is dropped from the match, because vencto_titulo is then
            ' the new date.
            wnumeroDepara = BuscaNossoNumeroFormatadoDepara(banco, Year(vencto_titulo), nosso_numero, vencto_titulo, valor_nominal, alteracao)
        End If
        ' A result of 0 means no mapping was found or the lookup failed. The user is warned, but
        ' the line is still built with 0 as the number.
        If wnumeroDepara = "0" Then
            MsgBox("Erro na Geração da Linha P - nosso número inválido!")
        End If

        Dim WNossoNumeroFormatado748 As String = wnumeroDepara

        Dim WNumeroDocumento As String = ""

        WNossoNumeroFormatado748 = WNossoNumeroFormatado748.PadRight(20, " "c)
        wlinha &= WNossoNumeroFormatado748
        wlinha &= "1"
        wlinha &= "1"
        wlinha &= "1"
        wlinha &= "2"
        wlinha &= "2"

        WNumeroDocumento = nosso_numero.PadRight(15, " "c)
        wlinha &= WNumeroDocumento

        wlinha &= vencto_titulo.ToString("ddMMyyyy")
        Dim wvalortit As String = ""

        wvalortit = Replace(Trim(CStr(valor_nominal)), ",", "")
        wvalortit = wvalortit.PadLeft(15, "0"c)
        wlinha &= wvalortit

        agencia_dig = "00000"
        wlinha &= agencia_dig
        wlinha &= " "
        wlinha &= "99"
        wlinha &= "N"
        If opcao = "movimento" Then
            wlinha &= dtmovimento.ToString("ddMMyyyy")
        Else
            wlinha &= Now.ToString("ddMMyyyy")
        End If

        ' Firm code 96 writes the single-payment codes for every title; other firms follow the
        ' instalment rule.
        If WkCodFirma = 96 Then
            wlinha &= "3"
            wlinha &= "00000000"
            wlinha &= "000000000000000"
        Else
            If parcela > 0 Then
                wlinha &= "2"
                wlinha &= vencto_titulo.ToString("ddMMyyyy")
            Else
                wlinha &= "3"
                wlinha &= "00000000"
            End If
            If parcela > 0 Then
                wlinha &= "000000000100000"
            Else
                wlinha &= "000000000000000"
            End If
        End If

        wlinha &= "0"
        wlinha &= "00000000"
        wlinha &= "000000000000000"
        wlinha &= "000000000000000"
        wlinha &= "000000000000000"
        Dim wcpfcnpjRegP_240 As String = ""
        wcpfcnpjRegP_240 = nosso_numero.PadRight(25, " "c)
        wlinha &= wcpfcnpjRegP_240

        wlinha &= "3"
        wlinha &= "00"
        wlinha &= "1"
        wlinha &= "000"
        wlinha &= "09"
        wlinha &= "0000000000"
        wlinha &= Space(1)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Detalhe P Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the P segment for bank 001 with the 001 agency and account rules. The nosso número is
    ''' the 7-character convenio followed by the number padded to 10, then right-padded to 20:
    ''' convenio 1234567 and number 89 give 12345670000000089 plus three spaces.
    ''' </summary>
    Public Function RegistroDetalhePBB(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal n_sequencia As String, ByVal nosso_numero As String, ByVal vencto_titulo As Date, ByVal valor_nominal As Decimal, ByVal conta As String, ByVal digito_cc As String, ByVal parcela As Integer, ByVal numero_lote As String, ByVal opcao As String, ByVal dtmovimento As Date, ByVal baixa As Boolean, ByVal alteracao As Boolean, ByVal conta_corrente As String, ByVal alt_valores As Boolean, ByVal recebe_aposvencto As String, ByVal wsegmento As String)
        'BB
        Dim wlinha As String = ""
        Dim objBarra As New dbBarra033_240REG

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "3"
        n_sequencia = n_sequencia.PadLeft(5, "0"c)
        wlinha &= n_sequencia
        wlinha &= "P"
        wlinha &= Space(1)
        If Not baixa Then
            If alteracao = True Then
                wlinha &= "06"
            Else
                If alt_valores = True Then
                    wlinha &= "47"
                Else
                    wlinha &= "01"
                End If
            End If
        Else
            wlinha &= "02"
        End If
        Dim wagencia As String = Mid(agencia_dig, 1, 4) & Mid(agencia_dig, 6, 1)
        wagencia = wagencia.PadLeft(6, "0"c)
        wlinha &= wagencia
        Dim wTamanho As Integer = Len(conta_corrente)
        Dim WContaCorrente As String = Mid(conta_corrente, 1, wTamanho - 2) & Mid(conta_corrente, wTamanho, 1)
        WContaCorrente = WContaCorrente.PadLeft(13, "0"c)
        wlinha &= WContaCorrente
        wlinha &= Space(1)

        Dim WNossoNumeroFormatadoBB As String = ""
        WNossoNumeroFormatadoBB = nosso_numero
        WNossoNumeroFormatadoBB = WNossoNumeroFormatadoBB.PadLeft(10, "0"c)
        WNossoNumeroFormatadoBB = CodConvenio & WNossoNumeroFormatadoBB
        WNossoNumeroFormatadoBB = WNossoNumeroFormatadoBB.PadRight(20, " "c)
        wlinha &= WNossoNumeroFormatadoBB
        wlinha &= "7"
        wlinha &= "1"
        wlinha &= "1"
        wlinha &= "2"

        ' A HIBRIDO segment setting writes P in the position after the four fixed flags; otherwise
        ' that position is a space.
        If wsegmento = "HIBRIDO" Then
            wlinha &= "P"
        Else
            wlinha &= Space(1)
        End If

        Dim WNumeroDocumento As String = ""
        WNumeroDocumento = nosso_numero.PadLeft(15, "0"c)
        wlinha &= WNumeroDocumento

        wlinha &= vencto_titulo.ToString("ddMMyyyy")
        Dim wvalortit As String = ""

        wvalortit = Replace(Trim(CStr(valor_nominal)), ",", "")
        wvalortit = wvalortit.PadLeft(15, "0"c)

        wlinha &= wvalortit
        wlinha &= "00000"
        wlinha &= Space(1)
        wlinha &= "02"
        wlinha &= "N"
        '22/01/2020 - alterado para NOW ao invés de dtmovimento por conta do Itaú, não aceita o movimento como sendo o dia atual
        If opcao = "movimento" Then
            wlinha &= dtmovimento.ToString("ddMMyyyy")
        Else
            wlinha &= Now.ToString("ddMMyyyy")
        End If

        'Verifica se o municipio recebe após o vencimento
        If WkCodFirma = 16 Or WkCodFirma = 22 Or recebe_aposvencto = "N" Then
            ' Firm codes 16 and 22, or a collection type whose recebe_aposvencto is N, get the
            ' single-payment codes for every title.
            wlinha &= "3"
            wlinha &= "00000000"
            wlinha &= "000000000000000"
        Else
            If parcela > 0 Then
                wlinha &= "2"
                wlinha &= vencto_titulo.ToString("ddMMyyyy")
            Else
                wlinha &= "3"
                wlinha &= "00000000"
            End If

            If parcela > 0 Then
                wlinha &= "000000000100000"
            Else
                wlinha &= "000000000000000"
            End If
        End If

        wlinha &= "0"
        wlinha &= "00000000"
        wlinha &= "000000000000000"
        wlinha &= "000000000000000"
        wlinha &= "000000000000000"
        Dim wcpfcnpjRegP_BB As String = ""

        wcpfcnpjRegP_BB = nosso_numero.PadRight(25, " "c)
        wlinha &= wcpfcnpjRegP_BB
        wlinha &= "3"
        wlinha &= "00"
        wlinha &= "0"
        wlinha &= "000"
        wlinha &= "09"
        wlinha &= "0000000000"
        wlinha &= Space(1)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Detalhe P Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the P segment for bank 237. Calculo_DV11 runs over carteira followed by the number
    ''' padded to 11. The nosso número field is carteira, five zeros, the padded number and that
    ''' digit, padded left to 20: carteira 09 and number 123 give 0, 09, 00000, 00000000123 and the
    ''' digit.
    ''' </summary>
    Public Function RegistroDetalheP237(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal n_sequencia As String, ByVal nosso_numero As String, ByVal vencto_titulo As Date, ByVal valor_nominal As Decimal, ByVal conta As String, ByVal digito_cc As String, ByVal parcela As Integer, ByVal numero_lote As String, ByVal opcao As String, ByVal dtmovimento As Date, ByVal baixa As Boolean, ByVal alteracao As Boolean, ByVal conta_corrente As String, ByVal alt_valores As Boolean, ByVal recebe_aposvencto As String, ByVal carteira As String)

        'BRADESCO
        Dim wlinha As String = ""
        Dim objBradesco As New dbBarra237SemRegistro

        Dim wdvnosso_numero As String = ""
        Dim wn As String

        wn = nosso_numero.PadLeft(11, "0"c)

        wdvnosso_numero = objBradesco.Calculo_DV11(carteira & wn)

        If Not Len(banco) = 3 Then
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "3"
        n_sequencia = n_sequencia.PadLeft(5, "0"c)
        wlinha &= n_sequencia
        wlinha &= "P"
        wlinha &= Space(1)
        If Not baixa Then
            If alteracao = True Then
                wlinha &= "06"
            Else
                If alt_valores = True Then
                    wlinha &= "47"
                Else
                    wlinha &= "01"
                End If
            End If
        Else
            wlinha &= "02"
        End If
        Dim wagencia As String = Mid(agencia_dig, 1, 4) & Mid(agencia_dig, 6, 1)
        wagencia = wagencia.PadLeft(6, "0"c)
        wlinha &= wagencia
        Dim wTamanho As Integer = Len(conta_corrente)
        Dim WContaCorrente As String = Mid(conta_corrente, 1, wTamanho - 2) & Mid(conta_corrente, wTamanho, 1)
        WContaCorrente = WContaCorrente.PadLeft(13, "0"c)
        wlinha &= WContaCorrente
        wlinha &= Space(1)

        Dim WNossoNumeroFormatado As String = ""
        WNossoNumeroFormatado = nosso_numero
        WNossoNumeroFormatado = WNossoNumeroFormatado.PadLeft(11, "0"c)
        WNossoNumeroFormatado = carteira & "00000" & WNossoNumeroFormatado & wdvnosso_numero
        WNossoNumeroFormatado = WNossoNumeroFormatado.PadLeft(20, "0"c)
        wlinha &= WNossoNumeroFormatado
        wlinha &= "1"
        wlinha &= "1"
        wlinha &= "1"
        wlinha &= "22"
        Dim WNumeroDocumento As String = ""
        WNumeroDocumento = nosso_numero.PadLeft(15, "0"c)
        wlinha &= WNumeroDocumento

        wlinha &= vencto_titulo.ToString("ddMMyyyy")
        Dim wvalortit As String = ""

        wvalortit = Replace(Trim(CStr(valor_nominal)), ",", "")
        wvalortit = wvalortit.PadLeft(15, "0"c)

        wlinha &= wvalortit
        wlinha &= "00000"
        wlinha &= Space(1)
        wlinha &= "02"
        wlinha &= "N"
        '22/01/2020 - alterado para NOW ao invés de dtmovimento por conta do Itaú, não aceita o movimento como sendo o dia atual
        If opcao = "movimento" Then
            wlinha &= dtmovimento.ToString("ddMMyyyy")
        Else
            wlinha &= Now.ToString("ddMMyyyy")
        End If

        'Verifica se o municipio recebe após o vencimento
        If WkCodFirma = 16 Or WkCodFirma = 22 Or WkCodFirma = 11 Or recebe_aposvencto = "N" Then
            ' Firm codes 16, 22 and 11, or recebe_aposvencto N, get the single-payment codes for
            ' every title.
            wlinha &= "3"
            wlinha &= "00000000"
            wlinha &= "000000000000000"
        Else
            If parcela > 0 Then
                wlinha &= "2"
                wlinha &= vencto_titulo.ToString("ddMMyyyy")
            Else
                wlinha &= "3"
                wlinha &= "00000000"
            End If

            If parcela > 0 Then
                wlinha &= "000000000100000"
            Else
                wlinha &= "000000000000000"
            End If
        End If

        wlinha &= "0"
        wlinha &= "00000000"
        wlinha &= "000000000000000"
        wlinha &= "000000000000000"
        wlinha &= "000000000000000"
        Dim wcpfcnpjRegP_237 As String = ""

        wcpfcnpjRegP_237 = nosso_numero.PadRight(25, " "c)
        wlinha &= wcpfcnpjRegP_237
        wlinha &= "3"
        wlinha &= "00"
        wlinha &= "2"
        wlinha &= "000"
        wlinha &= "09"
        wlinha &= "0000000000"
        wlinha &= Space(1)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Detalhe P Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the P segment for bank 104. It uses the 104 header's agency rule and the 6-character
    ''' convenio, then 14 and the nosso número padded to 15 (17 characters), the document number and
    ''' the value. The remaining fields use fixed codes regardless of firm or instalment.
    ''' </summary>
    Public Function RegistroDetalhePCaixa(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal n_sequencia As String, ByVal nosso_numero As String, ByVal vencto_titulo As Date, ByVal valor_nominal As Decimal, ByVal conta As String, ByVal digito_cc As String, ByVal parcela As Integer, ByVal numero_lote As String, ByVal opcao As String, ByVal dtmovimento As Date, ByVal baixa As Boolean, ByVal alteracao As Boolean, ByVal alt_valores As Boolean, ByVal recebe_aposvencto As String)
        'CAIXA
        Dim wlinha As String = ""
        Dim objBarra As New dbBarra033_240REG

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "3"
        n_sequencia = n_sequencia.PadLeft(5, "0"c)
        wlinha &= n_sequencia
        wlinha &= "P"
        wlinha &= Space(1)

        If Not baixa Then
            If alteracao = True Then
                wlinha &= "06"
            Else
                If alt_valores = True Then
                    wlinha &= "47"
                Else
                    wlinha &= "01"
                End If
            End If
        Else
            wlinha &= "02"
        End If

        If Len(agencia_dig) = 5 Then
            agencia_dig = "0" & Mid(agencia_dig, 1, 5)
            wlinha &= agencia_dig
        Else
            agencia_dig = "0" & Mid(agencia_dig, 1, 4) & "0"
            wlinha &= agencia_dig
        End If

        wlinha &= CodConvenio
        wlinha &= "0000000000"
        wlinha &= "0"
        Dim WNossoNumeroFormatado As String = ""
        WNossoNumeroFormatado = nosso_numero.PadLeft(15, "0"c)
        ' Padding never shortens, so this message appears only for numbers longer than 15 digits.
        If Not Len(WNossoNumeroFormatado) = 15 Then
            MsgBox("Nosso Numero Inválido!")
        End If
        Dim wnossonumero_geradal As String = ""

        ' Number 123 becomes 14000000000000123, exactly the 17 characters of this field.
        wnossonumero_geradal = "14" & WNossoNumeroFormatado
        Dim WNossonumerogeralf As String = wnossonumero_geradal
        WNossonumerogeralf = WNossonumerogeralf.PadLeft(17, "0"c)
        wlinha &= WNossonumerogeralf
        wlinha &= "1"
        wlinha &= "1"
        wlinha &= "2"
        wlinha &= "2"
        wlinha &= "0"

        Dim WNumeroDocumento As String = ""
        ' A 15-digit nosso número starting with 9 or 8 is shortened to that first digit plus
        ' characters 6-15, so 900001234567890 gives 91234567890. Any other number is padded left
        ' to 11.
        If Len(nosso_numero) = 15 And (Mid(nosso_numero, 1, 1) = 9 Or Mid(nosso_numero, 1, 1) = 8) Then
            If Mid(nosso_numero, 1, 1) = 9 Then
                WNumeroDocumento = "9" & Mid(nosso_numero, 6, 10)
            Else
                WNumeroDocumento = "8" & Mid(nosso_numero, 6, 10)
            End If
        Else
            WNumeroDocumento = nosso_numero.PadLeft(11, "0"c)
        End If

        wlinha &= WNumeroDocumento
        wlinha &= Space(4)
        wlinha &= vencto_titulo.ToString("ddMMyyyy")
        Dim wvalortit As String = ""
        wvalortit = Replace(Trim(CStr(valor_nominal)), ",", "")
        wvalortit = wvalortit.PadLeft(15, "0"c)
        wlinha &= wvalortit
        wlinha &= "000000"
        wlinha &= "02"
        wlinha &= "N"
        If opcao = "movimento" Then
            wlinha &= dtmovimento.ToString("ddMMyyyy")
        Else
            wlinha &= Now.ToString("ddMMyyyy")
        End If

        wlinha &= "3"
        wlinha &= "00000000"
        wlinha &= "000000000000000"
        wlinha &= "0"
        wlinha &= "00000000"
        wlinha &= "000000000000000"
        wlinha &= "000000000000000"
        wlinha &= "000000000000000"
        Dim wcpfcnpjRegP_CaixaF As String = ""

        wcpfcnpjRegP_CaixaF = nosso_numero.PadRight(25, " "c)
        wlinha &= wcpfcnpjRegP_CaixaF
        wlinha &= "3"
        wlinha &= "00"
        wlinha &= "1"
        wlinha &= "005"
        wlinha &= "09"
        wlinha &= "0000000000"
        wlinha &= Space(1)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Detalhe P Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the R segment for every bank except 104: zeroed discount fields, a bank-specific
    ''' 24-character block, a due-date field controlled by firm code, and two 40-character message
    ''' lines. The first line names the tax and exercise; for the single payment, the second line
    ''' gives the discount percentage exportar holds when the row is written.
    ''' </summary>
    Public Function RegistroDetalheR(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal n_sequencia As String, ByVal nosso_numero As String, ByVal vencto_titulo As Date, ByVal valor_nominal As Decimal, ByVal conta As String, ByVal digito_cc As String, ByVal parcela As Integer, ByVal numero_lote As String, ByVal modulo As String, ByVal wexercicio As String, ByVal wdesconto As Decimal, ByVal alt_valores As Boolean, ByVal baixa As Boolean, ByVal alteracao As Boolean, ByVal wsegmento As String)

        Dim objBarra As New dbBarra033_240REG
        Dim wlinha As String = ""
        Dim wlinharef1 As String = ""
        Dim wlinharef2 As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "3"
        n_sequencia = n_sequencia.PadLeft(5, "0"c)
        wlinha &= n_sequencia
        wlinha &= "R"
        wlinha &= Space(1)
        If Not baixa Then
            If alteracao = True Then
                wlinha &= "06"
            Else
                If alt_valores = True Then
                    wlinha &= "47"
                Else
                    wlinha &= "01"
                End If
            End If
        Else
            wlinha &= "02"
        End If
        wlinha &= "0"
        wlinha &= "00000000"
        wlinha &= "000000000000000"

        ' 748 and 237 fill this block with zeros; the others use spaces, or a 0 plus 23 spaces for
        ' HIBRIDO.
        If banco = "748" Then
            wlinha &= "000000000000000000000000"
        Else
            If banco = "237" Then
                wlinha &= "000000000000000000000000"
            Else
                If wsegmento = "HIBRIDO" Then
                    wlinha = wlinha & "0" & Space(23)
                Else
                    wlinha &= Space(24)
                End If
            End If
        End If

        ' Firm codes 16, 22, 90 and 11 write zeros. The rest write code 2 with the due date, plus
        ' a fixed amount for instalments except at 748, which writes zeros.
        If WkCodFirma = 16 Or WkCodFirma = 22 Or WkCodFirma = 90 Or WkCodFirma = 11 Then
            wlinha &= "0"
            wlinha &= "00000000"
            wlinha &= "000000000000000"
        Else
            wlinha &= "2"
            wlinha &= vencto_titulo.ToString("ddMMyyyy")
            If banco = "748" Then
                wlinha &= "000000000000000"
            Else
                If parcela > 0 Then
                    wlinha &= "000000000000200"
                Else
                    wlinha &= "000000000000000"
                End If
            End If

        End If

        wlinha &= Space(10)

        ' The module selects the tax text for lanc_iptu, lanc_isstll or lanc_tll; movimento and
        ' nosso número runs leave the first message line blank.
        If modulo = "lanc_iptu" Then
            wlinharef1 = "Referente IPTU do Exercício de " & wexercicio
        End If

        If modulo = "lanc_isstll" Then
            wlinharef1 = "Referente ISS/TX do Exercício de " & wexercicio
        End If
        If modulo = "lanc_tll" Then
            wlinharef1 = "Referente TLL do Exercício de " & wexercicio
        End If

        ' A discount of 5 gives "Parcela única com desconto de 5%", with the Decimal shown as its
        ' string conversion renders it; a zero discount gives the plain single-payment text.
        If parcela = 0 Then
            If wdesconto > 0 Then
                wlinharef2 = "Parcela única com desconto de " & wdesconto & "%"
            Else
                wlinharef2 = "PARCELA ÚNICA"
            End If
        Else
            wlinharef2 = ""
        End If
        ' Each message line is cut at 40 characters and padded back to 40, so the segment keeps
        ' its length.
        wlinharef1 = Mid(wlinharef1, 1, 40)
        wlinharef2 = Mid(wlinharef2, 1, 40)
        wlinharef1 = wlinharef1.PadRight(40, " "c)
        wlinharef2 = wlinharef2.PadRight(40, " "c)
        wlinha &= wlinharef1
        wlinha &= wlinharef2
        wlinha &= Space(61)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Detalhe R Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the Y segment that carries chave_aleatoria_pix in a 77-character, space-padded field.
    ''' A longer key pushes the line past 240 and returns the Erro text.
    ''' </summary>
    Public Function RegistroDetalheY(ByVal banco As String, ByVal n_sequencia As String, ByVal numero_lote As String, ByVal chave_aleatoria_pix As String)

        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco

        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "3"
        n_sequencia = n_sequencia.PadLeft(5, "0"c)
        wlinha &= n_sequencia
        wlinha &= "Y"
        wlinha &= Space(1)
        ' A fixed 01 and 04 follow the segment letter, independent of the baixa or change flags,
        ' which this builder does not receive.
        wlinha &= "01"
        wlinha &= "04"
        wlinha &= Space(50)
        wlinha &= Space(2)
        wlinha &= Space(9)
        wlinha &= Space(1)
        wlinha &= chave_aleatoria_pix.PadRight(77, " "c)
        wlinha &= Space(35)
        wlinha &= Space(47)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Detalhe Y Inválida!"
        End If


        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the R segment for bank 104: three zeroed 24-character blocks and the same two message
    ''' lines as RegistroDetalheR, without the firm-code or bank-specific variations.
    ''' </summary>
    Public Function RegistroDetalheRCaixa(ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal n_sequencia As String, ByVal nosso_numero As String, ByVal vencto_titulo As Date, ByVal valor_nominal As Decimal, ByVal conta As String, ByVal digito_cc As String, ByVal parcela As Integer, ByVal numero_lote As String, ByVal modulo As String, ByVal wexercicio As String, ByVal wdesconto As Decimal, ByVal alt_valores As Boolean, ByVal baixa As Boolean, ByVal alteracao As Boolean)
        Dim objBarra As New dbBarra033_240REG
        Dim wlinha As String = ""
        Dim wlinharef1 As String = ""
        Dim wlinharef2 As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "3"
        n_sequencia = n_sequencia.PadLeft(5, "0"c)
        wlinha &= n_sequencia
        wlinha &= "R"
        wlinha &= Space(1)
        If Not baixa Then
            If alteracao = True Then
                wlinha &= "06"
            Else
                If alt_valores = True Then
                    wlinha &= "47"
                Else
                    wlinha &= "01"
                End If
            End If
        Else
            wlinha &= "02"
        End If

        wlinha &= "0"
        wlinha &= "00000000"
        wlinha &= "000000000000000"
        wlinha &= "0"
        wlinha &= "00000000"
        wlinha &= "000000000000000"
        wlinha &= "0"
        wlinha &= "00000000"
        wlinha &= "000000000000000"
        wlinha &= Space(10)

        If modulo = "lanc_iptu" Then
            wlinharef1 = "Referente IPTU do Exercício de " & wexercicio
        End If

        If modulo = "lanc_isstll" Then
            wlinharef1 = "Referente ISS/TX do Exercício de " & wexercicio
        End If
        If modulo = "lanc_tll" Then
            wlinharef1 = "Referente TLL do Exercício de " & wexercicio
        End If

        If parcela = 0 Then
            If wdesconto > 0 Then
                wlinharef2 = "Parcela única com desconto de " & wdesconto & "%"
            Else
                wlinharef2 = "PARCELA ÚNICA"
            End If
        Else
            wlinharef2 = ""
        End If
        wlinharef1 = Mid(wlinharef1, 1, 40)
        wlinharef2 = Mid(wlinharef2, 1, 40)
        wlinharef1 = wlinharef1.PadRight(40, " "c)
        wlinharef2 = wlinharef2.PadRight(40, " "c)
        wlinha &= wlinharef1
        wlinha &= wlinharef2
        wlinha &= Space(61)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Detalhe R Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Returns the street name for a tb_logradouro code, "" when it is null, and "Erro" on any
    ''' failure including an unknown code; RegistroDetalheQ then writes that text as the street.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim wlogradouro As String = ""
            Dim wds As New DataSet
            Dim wda As New SqlClient.SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo", conn)
            wda.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            wda.Fill(wds)
            Dim wrow As DataRow = wds.Tables(0).Rows(0)
            If Not IsDBNull(wrow("nome")) Then
                wlogradouro = wrow("nome").ToString
            End If
            Return wlogradouro
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the city name for a tb_cidades id, with the same empty, value or "Erro" results as
    ''' BuscaLogradouro.
    ''' </summary>
    Public Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim wcidade As String = ""
            Dim wds As New DataSet
            Dim wda As New SqlClient.SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            wda.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            wda.Fill(wds)
            Dim wrow As DataRow = wds.Tables(0).Rows(0)
            If Not IsDBNull(wrow("cidnome")) Then
                wcidade = wrow("cidnome").ToString
            End If
            Return wcidade
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the state abbreviation for a tb_estados id. RegistroDetalheQ keeps only its first
    ''' two characters, so a failure's "Erro" would appear as Er.
    ''' </summary>
    Public Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim westado As String = ""
            Dim wds As New DataSet
            Dim wda As New SqlClient.SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            wda.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            wda.Fill(wds)
            Dim wrow As DataRow = wds.Tables(0).Rows(0)
            If Not IsDBNull(wrow("estadosigla")) Then
                westado = wrow("estadosigla").ToString
            End If
            Return westado
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the payer's document number: the cpf column, replaced by cnpj whenever cnpj is
    ''' non-empty, or "" when neither is set or the lookup fails. RegistroDetalheQ decides the
    ''' document type from the length of this text.
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Double)
        Try

            Dim wcpfcnpj As String = ""
            Dim wds As New DataSet
            Dim wda As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            wda.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            wda.SelectCommand.CommandTimeout = 120
            wda.Fill(wds)
            Dim wrow As DataRow = wds.Tables(0).Rows(0)
            If Not IsDBNull(wrow("cpf")) Then
                wcpfcnpj = wrow("cpf").ToString
            End If

            If Not IsDBNull(wrow("cnpj")) And Not wrow("cnpj").ToString = "" Then
                wcpfcnpj = wrow("cnpj").ToString
            End If
            Return wcpfcnpj
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns "S" when the payer's cpf passes ValidaCPF or its cnpj passes ValidaCNPJ, and "N"
    ''' when neither passes. It returns "" when the lookup fails, for example for an unknown code,
    ''' since Rows(0) then throws.
    ''' </summary>
    Public Function VerificaCPFCNPJContribuinte(ByVal Contribuinte As Double)
        Try

            Dim wverifica As String = "N"
            Dim wds As New DataSet
            Dim wda As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            wda.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            wda.SelectCommand.CommandTimeout = 120
            wda.Fill(wds)
            Dim wrow As DataRow = wds.Tables(0).Rows(0)
            If Not IsDBNull(wrow("cpf")) And Not wrow("cpf").ToString = "" Then
                If objUtils.ValidaCPF(wrow("cpf").ToString) = True Then
                    wverifica = "S"
                End If
            End If
            If Not IsDBNull(wrow("cnpj")) And Not wrow("cnpj").ToString = "" Then
                If objUtils.ValidaCNPJ(wrow("cnpj").ToString) = True Then
                    wverifica = "S"
                End If
            End If
            Return wverifica
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the payer's name, or "" on failure. RegistroDetalheQ uses it unless a
    ''' tb_cadastro_fiscal razaosocial replaces it.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim wnome As String = ""
            Dim wds As New DataSet
            Dim wda As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            wda.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            wda.SelectCommand.CommandTimeout = 120
            wda.Fill(wds)
            Dim wrow As DataRow = wds.Tables(0).Rows(0)
            wnome = wrow("nome").ToString
            Return wnome
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds the Q segment with the payer's document, name and address. Name and document come
    ''' from tb_contribuinte. The address comes from tb_cadastro_iptu for system 2,
    ''' tb_cadastro_fiscal for systems 3, 4 and 8, and tb_contribuinte for any other system,
    ''' including the 0 exportar passes for notification slips and DAMs.
    ''' </summary>
    Public Function RegistroDetalheQ(ByVal contribuinte As Double, ByVal cadastro As Double, ByVal banco As String, ByVal cnpj_pref As String, ByVal agencia_dig As String, ByVal CodConvenio As String, ByVal n_sequencia As String, ByVal parcela As String, ByVal totalparc As String, ByVal wsistema As String, ByVal numero_lote As String, ByVal alt_valores As Boolean, ByVal baixa As Boolean, ByVal alteracao As Boolean)

        Dim wlinha As String = ""
        Dim wcontribuinte As String = ""
        Dim welogradouro As String = ""
        Dim wbairro As String = ""
        Dim wcep As String = ""
        Dim wcep1 As String = ""
        Dim wcep2 As String = ""
        Dim wcidade As String = ""
        Dim westado As String = ""

        Dim wcpfcnpj As String = ""
        Dim wcpfcnpjtipo As String = ""
        wcpfcnpj = BuscaCPFCNPJContribuinte(contribuinte)
        ' The type flag depends only on length: 14 characters gives 2, any other non-empty value
        ' gives 1, and an empty document gives 0 followed by 15 zeros.
        If Not wcpfcnpj = "" Then
            If Len(wcpfcnpj) = 14 Then
                wcpfcnpjtipo = "2"
            Else
                wcpfcnpjtipo = "1"
            End If
        Else
            wcpfcnpjtipo = "0"
        End If
        ' The name goes through RemoveAcentos and RemoveUnicode and is upper-cased before being
        ' cut to 40 characters.
        wcontribuinte = objUtils.RemoveUnicode(objUtils.RemoveAcentos(BuscaNomeContribuinte(contribuinte))).ToUpper

        If wsistema = 2 Then
            Dim wds_q_2 As New DataSet
            Dim wda_q_2 As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            ' For lanc_iptu the address is read for the exercise being sent; other runs use
            ' WkExercicio.
            If wkExercicioCadastro > 0 Then
                wda_q_2.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = wkExercicioCadastro
            Else
                wda_q_2.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            End If
            wda_q_2.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            wda_q_2.Fill(wds_q_2)
            If wds_q_2.Tables(0).Rows.Count > 0 Then
                Dim wrow As DataRow = wds_q_2.Tables(0).Rows(0)

                If Not IsDBNull(wrow("codigo_logradouro")) Then
                    welogradouro = BuscaLogradouro(wrow("codigo_logradouro").ToString)
                End If
                If Not IsDBNull(wrow("numero")) Then
                    welogradouro = welogradouro & ", N.º " & wrow("numero").ToString
                End If

                If Not IsDBNull(wrow("bairro")) Then
                    wbairro = wrow("bairro").ToString
                End If
                If Not IsDBNull(wrow("cidade")) Then
                    wcidade = BuscaCidade(wrow("cidade").ToString)
                End If
                If Not IsDBNull(wrow("uf")) Then
                    westado = BuscaEstado(wrow("uf").ToString)
                End If
                If Not IsDBNull(wrow("cep")) Then
                    wcep = wrow("cep").ToString
                End If
            Else
                ' A missing record only shows a message. The segment is still built with empty
                ' address fields and CENTRO as the district.
                MsgBox("Problemas no registro tipo Q - Dados do Imovel: " & cadastro & " não encontrado!")
            End If
        Else


            If wsistema = 3 Or wsistema = 4 Or wsistema = 8 Then
                Dim wds_q_3_4_8 As New DataSet
                Dim wda_q_3_4_8 As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
                wda_q_3_4_8.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                wda_q_3_4_8.Fill(wds_q_3_4_8)
                If wds_q_3_4_8.Tables(0).Rows.Count > 0 Then
                    Dim wrow As DataRow = wds_q_3_4_8.Tables(0).Rows(0)

                    '************ ALTERADO DIA 09/01/2020 - SOLICITADO PELOS BANCOS
                    If Not IsDBNull(wrow("razaosocial")) Then
                        ' For fiscal registrations, a non-null razaosocial replaces the payer
                        ' name.
                        wcontribuinte = wrow("razaosocial").ToString
                    End If

                    If Not IsDBNull(wrow("logradouro")) Then
                        welogradouro = BuscaLogradouro(wrow("logradouro").ToString)
                    End If
                    If Not IsDBNull(wrow("numero")) Then
                        welogradouro = welogradouro & ", N.º " & wrow("numero").ToString
                    End If

                    If Not IsDBNull(wrow("bairro")) Then
                        wbairro = wrow("bairro").ToString
                    End If
                    If Not IsDBNull(wrow("cidade")) Then
                        wcidade = BuscaCidade(wrow("cidade").ToString)
                    End If

                    If Not IsDBNull(wrow("uf")) Then
                        westado = BuscaEstado(wrow("uf").ToString)
                    End If
                    If Not IsDBNull(wrow("cep")) Then
                        wcep = wrow("cep").ToString
                    End If
                Else
                    MsgBox("Problemas no registro tipo Q - Dados do Imovel: " & cadastro & " não encontrado!")
                End If
            Else

                ' This branch uses the stored logradouro text directly instead of looking up a
                ' street code.
                Dim wds_q As New DataSet
                Dim wda_q As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @codigo", conn)
                wda_q.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = contribuinte
                wda_q.Fill(wds_q)
                If wds_q.Tables(0).Rows.Count > 0 Then
                    Dim wrow As DataRow = wds_q.Tables(0).Rows(0)

                    If Not IsDBNull(wrow("logradouro")) Then
                        welogradouro = wrow("logradouro").ToString
                    End If
                    If Not IsDBNull(wrow("numero")) Then
                        welogradouro = welogradouro & ", N.º " & wrow("numero").ToString
                    End If

                    If Not IsDBNull(wrow("bairro")) Then
                        wbairro = wrow("bairro").ToString
                    End If
                    If Not IsDBNull(wrow("cidade")) Then
                        wcidade = BuscaCidade(wrow("cidade").ToString)
                    End If

                    If Not IsDBNull(wrow("uf")) Then
                        westado = BuscaEstado(wrow("uf").ToString)
                    End If
                    If Not IsDBNull(wrow("cep")) Then
                        wcep = wrow("cep").ToString
                    End If
                Else
                    MsgBox("Problemas no registro tipo Q - Dados do Contrib: " & cadastro & " não encontrado!")
                End If
            End If

        End If
        If Not Len(banco) = 3 Then
            Return "Erro - Código do Banco Inválido no Registro Header Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote
        wlote = wlote.PadLeft(4, "0"c)
        wlinha &= wlote
        wlinha &= "3"
        n_sequencia = n_sequencia.PadLeft(5, "0"c)
        wlinha &= n_sequencia
        wlinha &= "Q"
        wlinha &= Space(1)
        If Not baixa Then
            If alteracao = True Then
                wlinha &= "06"
            Else
                If alt_valores = True Then
                    wlinha &= "47"
                Else
                    wlinha &= "01"
                End If
            End If
        Else
            wlinha &= "02"
        End If

        wlinha &= wcpfcnpjtipo
        wlinha &= wcpfcnpj.PadLeft(15, "0"c)
        wcontribuinte = Mid(wcontribuinte, 1, 40)
        wcontribuinte = wcontribuinte.PadRight(40, " "c)
        wlinha &= wcontribuinte
        welogradouro = objUtils.RemoveUnicode(objUtils.RemoveAcentos(welogradouro)).ToUpper
        welogradouro = Mid(welogradouro, 1, 40)
        welogradouro = welogradouro.PadRight(40, " "c)
        wlinha &= welogradouro
        ' An empty district is sent as CENTRO, so the field is not left blank.
        If wbairro = "" Then
            wbairro = "CENTRO"
        End If
        wbairro = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wbairro)).ToUpper
        wbairro = Mid(wbairro, 1, 15)
        wbairro = wbairro.PadRight(15, " "c)
        wlinha &= wbairro

        ' The CEP is split after removing the dash: 12345-678 gives 12345 and 678, and a shorter
        ' value is zero-padded in each part.
        wcep = Replace(wcep, "-", "")
        wcep1 = ""
        wcep1 = Mid(wcep, 1, 5)
        wcep1 = wcep1.PadLeft(5, "0"c)
        wlinha &= wcep1
        wcep2 = ""
        wcep2 = Mid(wcep, 6, 3)
        wcep2 = wcep2.PadLeft(3, "0"c)
        wlinha &= wcep2
        wcidade = objUtils.RemoveUnicode(objUtils.RemoveAcentos(wcidade)).ToUpper
        wcidade = Mid(wcidade, 1, 15)
        wcidade = wcidade.PadRight(15, " "c)
        wlinha &= wcidade
        westado = Mid(westado, 1, 2)
        westado = westado.PadRight(2, " "c)
        wlinha &= westado
        wlinha &= "0"
        wlinha &= "000000000000000"
        wlinha &= Space(40)
        ' 104 leaves this 3-character field blank; other banks write 000.
        If banco = "104" Then
            wlinha &= "   "
        Else
            wlinha &= "000"
        End If
        ' 033 and any unlisted code write three more 000 groups and 19 spaces, while the listed
        ' banks write 28 spaces. Both give 28 characters.
        If Not banco = "104" And Not banco = "001" And Not banco = "748" And Not banco = "237" Then
            wlinha &= "000"
            wlinha &= "000"
            wlinha &= "000"
            wlinha &= Space(19)
        Else
            wlinha &= Space(28)
        End If

        ' The pieces sum to 17+16+40+40+15+8+15+2+16+40+3+28 = 240 once the name, street, district
        ' and city have been cut and padded.
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Detalhe Q Inválida!"
        End If
        Return wlinha
    End Function

    ''' <summary>
    ''' Lot trailer with the lot fixed at 0001 and the record count written twice; exportar builds
    ''' its lot trailers with RegistroTrailerLote240 instead.
    ''' </summary>
    Public Function RegistroTrailerLote(ByVal banco As String, ByVal qtd_reg_lote As Double, ByVal vlr_total_titulos As Decimal)
        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Trailer Lote"
        End If

        wlinha = banco
        Dim wlote As String = "0001"
        wlinha &= wlote
        Dim wreg As String = "5"
        wlinha &= wreg
        wlinha &= Space(9)
        Dim wqtd_reg_lote As String = qtd_reg_lote
        wqtd_reg_lote = wqtd_reg_lote.PadLeft(6, "0"c)
        wlinha &= wqtd_reg_lote
        wlinha &= wqtd_reg_lote
        wlinha &= Space(31)
        wlinha &= Space(117)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Trailer Lote Inválida!"
        End If

        Return wlinha
    End Function

    ''' <summary>
    ''' File trailer with lot 0001, a lot count fixed at 000001, and the record count padded to 6.
    ''' </summary>
    Public Function RegistroTrailerArquivo(ByVal banco As String, ByVal qtd_regitros_arquivo As Double)
        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Trailer Arquivo"
        End If

        wlinha = banco
        Dim wlote As String = "0001"
        wlinha &= wlote
        Dim wreg As String = "9"
        wlinha &= wreg
        wlinha &= Space(9)
        wlinha &= "000001"
        Dim wqtd As String = qtd_regitros_arquivo
        wqtd = wqtd.PadLeft(6, "0"c)
        wlinha &= wqtd
        wlinha &= Space(6)
        wlinha &= Space(205)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Trailer Arquivo Inválida!"
        End If

        Return wlinha
    End Function


    ''' <summary>
    ''' Returns the entity CNPJ from the tb_empresa row whose exercicio_corrente equals WkExercicio,
    ''' opening conn if closed and closing it afterwards. With no row the result is Nothing, which
    ''' exportar's 14-character test rejects.
    ''' </summary>
    Public Function BuscaCnpjEmpresa()

        Dim wCnpj As String = ""
        Dim wcm2 As New SqlClient.SqlCommand("", conn)
        wcm2.CommandText = "Select cnpj from tb_empresa where exercicio_corrente = " & WkExercicio
        wcm2.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        wCnpj = wcm2.ExecuteScalar
        conn.Close()

        Return wCnpj
    End Function

    ''' <summary>
    ''' Builds the lot trailer: lot number padded to 4 (lot 2 gives 0002) and the record count
    ''' padded to 6. For 104 it adds the title count, the total amount in cents padded to 17, and
    ''' zeroed counters; for other banks the rest of the line is spaces.
    ''' </summary>
    Public Function RegistroTrailerLote240(ByVal banco As String, ByVal qtd_reg_lote As Double, ByVal vlr_total_titulos As Decimal, ByVal qtd_titulo As Double, ByVal numero_lote As String)
        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Trailer Lote"
        End If

        wlinha = banco
        Dim wlote As String = numero_lote.PadLeft(4, "0"c)
        wlinha &= wlote
        Dim wreg As String = "5"
        wlinha &= wreg
        wlinha &= Space(9)
        Dim wqtd_reg_lote As String = qtd_reg_lote

        ' For 748 the count gains one here; with 4 segments counted by exportar, the trailer shows
        ' 000005.
        If banco = "748" Then
            wqtd_reg_lote = wqtd_reg_lote + 1
        End If

        wqtd_reg_lote = wqtd_reg_lote.PadLeft(6, "0"c)
        wlinha &= wqtd_reg_lote

        If banco = "104" Then

            Dim wTQtdTitulo As String = ""
            wTQtdTitulo = qtd_titulo
            wTQtdTitulo = wTQtdTitulo.PadLeft(6, "0"c)
            wlinha &= wTQtdTitulo

            Dim wvalortot As String = ""
            ' Same cents rule as the P amount: 1234.50 becomes 1234,50, then 123450, padded to 17.
            wvalortot = Replace(Trim(vlr_total_titulos), ",", "")
            wvalortot = wvalortot.PadLeft(17, "0"c)
            wlinha &= wvalortot
            wlinha &= "000000"
            wlinha &= "00000000000000000"
            wlinha &= "000000"
            wlinha &= "00000000000000000"
            wlinha &= Space(31)
            wlinha &= Space(117)
        Else
            wlinha &= Space(217)
        End If

        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Trailer Lote Inválida!"
        End If

        Return wlinha
    End Function

    ''' <summary>
    ''' Builds the file trailer: lot 9999, the number of lots, the number of lines padded to 6, and
    ''' for 748 and 237 a zero-filled count where other banks leave spaces.
    ''' </summary>
    Public Function RegistroTrailerArquivo240(ByVal banco As String, ByVal qtd_regitros_arquivo As Double, ByVal qtd_lote As String)
        Dim wlinha As String = ""

        If Len(banco) = 3 Then
            'OK
        Else
            Return "Erro - Código do Banco Inválido no Registro Trailer Arquivo"
        End If

        wlinha = banco
        Dim wlote As String = "9999"
        wlinha &= wlote
        Dim wreg As String = "9"
        wlinha &= wreg
        wlinha &= Space(9)
        ' qtd_lote is exportar's wlote, so a single-lot file writes 000001.
        wlinha &= qtd_lote.PadLeft(6, "0"c)
        Dim wqtd As String = qtd_regitros_arquivo
        wqtd = wqtd.PadLeft(6, "0"c)
        wlinha &= wqtd
        If banco = "748" Or banco = "237" Then
            wlinha &= "000000"
        Else
            wlinha &= Space(6)
        End If
        wlinha &= Space(205)
        If Not Len(wlinha) = 240 Then
            Return "Erro - Tamanho Linha Trailer Arquivo Inválida!"
        End If

        Return wlinha
    End Function

    ''' <summary>
    ''' Sets which form inputs are enabled for the chosen mode. All four boxes are disabled first.
    ''' nossonumero or movimento then enables the nosso número box and clears the exercise and
    ''' cadastro range, while lancamentoiptu enables the exercise and range and clears nosso número.
    ''' Any other value leaves all four disabled.
    ''' </summary>
    Public Sub OpcoesRa(ByVal opcao As String)
        FrmRemessaCNAB240.TxtNossoNumero.Enabled = False
        FrmRemessaCNAB240.TxtExercicio.Enabled = False
        FrmRemessaCNAB240.TxtCadastroIni.Enabled = False
        FrmRemessaCNAB240.TxtCadastroFin.Enabled = False
        If opcao = "nossonumero" Or opcao = "movimento" Then
            FrmRemessaCNAB240.TxtNossoNumero.Enabled = True
            FrmRemessaCNAB240.TxtExercicio.Text = ""
            FrmRemessaCNAB240.TxtCadastroIni.Text = ""
            FrmRemessaCNAB240.TxtCadastroFin.Text = ""
        End If
        If opcao = "lancamentoiptu" Then

            FrmRemessaCNAB240.TxtExercicio.Enabled = True
            FrmRemessaCNAB240.TxtCadastroIni.Enabled = True
            FrmRemessaCNAB240.TxtCadastroFin.Enabled = True
            FrmRemessaCNAB240.TxtNossoNumero.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Returns the next remittance number for a bank and convenio: max(sequencial) + 1 over
    ''' non-reversed remessa240 rows in tb_exportacao_arquivos, so 41 gives 42. With no rows the max
    ''' is NULL, the conversion to Integer throws, and the Catch returns 1.
    ''' </summary>
    Public Function BuscaSequencial(ByVal banco As String, ByVal tipo As String)
        Try
            Dim CmSequencia As New SqlClient.SqlCommand("", conn)
            Dim wsequencia As Integer
            Dim wstring As String = ""
            wstring = "Select max(sequencial) from tb_exportacao_arquivos where data_estorno is null and tipo_arquivo='remessa240' and banco = @banco And convenio = @convenio"
            CmSequencia.CommandText = wstring
            CmSequencia.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco
            CmSequencia.Parameters.Add("@convenio", SqlDbType.VarChar).Value = tipo
            CmSequencia.CommandTimeout = 120
            CmSequencia.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wsequencia = CmSequencia.ExecuteScalar()
            wsequencia = wsequencia + 1
            conn.Close()

            Return wsequencia
        Catch ex As Exception
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' For 237, returns today's count of non-reversed remessa240 rows plus 1, used in the CB…M file
    ''' name. Other banks get max(sequencial) + 1, as in BuscaSequencial, and errors give 1.
    ''' </summary>
    Public Function BuscaSequencialNomeArquivo(ByVal banco As String, ByVal tipo As String)
        Try

            Dim CmSequencia As New SqlClient.SqlCommand("", conn)
            Dim wsequencia As Integer
            Dim wstring As String = ""
            If banco = "237" Then
                wstring = "Select count(*) from tb_exportacao_arquivos where data_estorno is null and tipo_arquivo='remessa240' and banco = @banco And convenio = @convenio and data_geracao = CAST(GETDATE() AS DATE)"
            Else
                wstring = "Select max(sequencial) from tb_exportacao_arquivos where data_estorno is null and tipo_arquivo='remessa240' and banco = @banco And convenio = @convenio"
            End If
            CmSequencia.CommandText = wstring
            CmSequencia.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco
            CmSequencia.Parameters.Add("@convenio", SqlDbType.VarChar).Value = tipo
            CmSequencia.CommandTimeout = 120
            CmSequencia.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wsequencia = CmSequencia.ExecuteScalar()
            wsequencia = wsequencia + 1
            conn.Close()

            Return wsequencia
        Catch ex As Exception
            Return 1
        End Try
    End Function
    ''' <summary>
    ''' Returns the number of remessa240 files logged for the bank and convenio on wdata, plus 1;
    ''' with two already logged that day, the next 748 movimento file is .M03. Errors give 1.
    ''' </summary>
    Public Function BuscaQuantidadeGeracao(ByVal banco As String, ByVal tipo As String, ByVal wdata As Date)
        Try
            Dim CmSequencia As New SqlClient.SqlCommand("", conn)

            Dim wstring As String = ""
            wstring = "Select count(*) from tb_exportacao_arquivos where data_estorno is null and tipo_arquivo='remessa240' and banco = @banco And convenio = @convenio and data_geracao=@data"
            CmSequencia.CommandText = wstring
            CmSequencia.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco
            CmSequencia.Parameters.Add("@convenio", SqlDbType.VarChar).Value = tipo
            CmSequencia.Parameters.Add("@data", SqlDbType.Date).Value = wdata
            CmSequencia.CommandTimeout = 120
            CmSequencia.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim wsequencia As Integer
            wsequencia = CmSequencia.ExecuteScalar()
            wsequencia = wsequencia + 1
            conn.Close()

            Return wsequencia
        Catch ex As Exception
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Logs one generated file in tb_exportacao_arquivos with user, time, range and option; this
    ''' row is what the sequence and counter functions count. Returns "" on success and "Erro" on
    ''' any failure.
    ''' </summary>
    Public Function GravarSequencial(ByVal banco As String, ByVal tipo As String, ByVal convenio As String, ByVal sequencial As Double, ByVal cadastroini As String, ByVal cadastrofin As String, ByVal opcao As String, ByVal dtmovimento As Date)
        Dim CmGravarSequencia As New SqlClient.SqlCommand("", conn)
        Try

            CmGravarSequencia.CommandText = "INSERT INTO tb_exportacao_arquivos(tipo_arquivo,banco,convenio,sequencial,usuario,data_geracao,observacoes,cadastroini,cadastrofin,opcao,dtmovimento) values (@tipo_arquivo,@banco,@convenio,@sequencial,@usuario,@data_geracao,@observacoes,@cadastroini,@cadastrofin,@opcao,@dtmovimento)"
            CmGravarSequencia.Parameters.Add("@tipo_arquivo", SqlDbType.VarChar, 50).Value = tipo
            CmGravarSequencia.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
            CmGravarSequencia.Parameters.Add("@convenio", SqlDbType.VarChar, 50).Value = convenio
            CmGravarSequencia.Parameters.Add("@sequencial", SqlDbType.Int).Value = sequencial
            CmGravarSequencia.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            CmGravarSequencia.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            CmGravarSequencia.Parameters.Add("@observacoes", SqlDbType.VarChar, 255).Value = ""
            CmGravarSequencia.Parameters.Add("@cadastroini", SqlDbType.VarChar, 30).Value = cadastroini
            CmGravarSequencia.Parameters.Add("@cadastrofin", SqlDbType.VarChar, 30).Value = cadastrofin
            CmGravarSequencia.Parameters.Add("@opcao", SqlDbType.VarChar, 30).Value = opcao
            ' Only movimento files store their movement date; other options store NULL.
            If opcao = "movimento" Then
                CmGravarSequencia.Parameters.Add("@dtmovimento", SqlDbType.Date).Value = dtmovimento
            Else
                CmGravarSequencia.Parameters.Add("@dtmovimento", SqlDbType.Date).Value = System.DBNull.Value
            End If
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            CmGravarSequencia.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Stamps the rows just sent with the remittance number, so the next run, which selects only
    ''' rows with a null seq_remessa_registro, does not send them again. tipo nossonumero,
    ''' lanc_iptu, lanc_isstll and lanc_tll update tb_nossonumero, and any other tipo updates
    ''' tb_dam. Errors only show a message.
    ''' </summary>
    Public Sub AtualizarSeqRemessa(ByVal tipo As String, ByVal dt_movimento As Date, ByVal dt_movimentoant As Date, ByVal sequencia As Double, ByVal id_banco As Integer)

        Dim wupdate As New SqlClient.SqlCommand("", conn)
        Dim wsql As String = ""
        Try
            If tipo = "nossonumero" Then

                ' Mirrors the joins, window and collection-type filter of the pass-1 selection in
                ' exportar.
                wsql = "update dbo.tb_nossonumero set dbo.tb_nossonumero.seq_remessa_registro=@sequencia from dbo.tb_nossonumero inner join tb_cadastro_financeiro on tb_nossonumero.contribuinte = tb_cadastro_financeiro.contribuinte and tb_nossonumero.sistema = tb_cadastro_financeiro.sistema and tb_nossonumero.seqsistema = tb_cadastro_financeiro.seqsistema and tb_nossonumero.ano = tb_cadastro_financeiro.ano and tb_nossonumero.mes = tb_cadastro_financeiro.mes and tb_nossonumero.parcela = tb_cadastro_financeiro.parcela and tb_nossonumero.cddivida = tb_cadastro_financeiro.cddivida and tb_nossonumero.cdsubdivida = tb_cadastro_financeiro.cdsubdivida  inner join tb_controle_impressao on tb_nossonumero.nossonumero = tb_controle_impressao.nossonumero  WHERE tb_cadastro_financeiro.pagamento is null and (dbo.tb_nossonumero.sistema <> 1 or dbo.tb_nossonumero.cddivida <> 0) and convert(date,dbo.tb_nossonumero.data_geracao) >= @movimentoant and convert(date,dbo.tb_nossonumero.data_geracao) <= @movimento and tb_nossonumero.seq_remessa_registro is null and tb_controle_impressao.id_tipo_arrecadacao=@tipo_arrecadacao"

            Else
                If tipo = "lanc_iptu" Then

                    ' The lanc_* updates key on system, exercise @ano and the generation window
                    ' rather than on the collection type.
                    wsql = "update dbo.tb_nossonumero set dbo.tb_nossonumero.seq_remessa_registro=@sequencia from dbo.tb_nossonumero inner join tb_cadastro_financeiro on tb_nossonumero.contribuinte = tb_cadastro_financeiro.contribuinte and tb_nossonumero.sistema = tb_cadastro_financeiro.sistema and tb_nossonumero.seqsistema = tb_cadastro_financeiro.seqsistema and tb_nossonumero.ano = tb_cadastro_financeiro.ano and tb_nossonumero.mes = tb_cadastro_financeiro.mes and tb_nossonumero.parcela = tb_cadastro_financeiro.parcela and tb_nossonumero.cddivida = tb_cadastro_financeiro.cddivida and tb_nossonumero.cdsubdivida = tb_cadastro_financeiro.cdsubdivida WHERE tb_cadastro_financeiro.pagamento is null and dbo.tb_nossonumero.sistema = 2 and dbo.tb_nossonumero.cddivida = 0 and dbo.tb_nossonumero.cdsubdivida = 0 and dbo.tb_nossonumero.ano = @ano  and convert(date,dbo.tb_nossonumero.data_geracao) >= @movimentoant and convert(date,dbo.tb_nossonumero.data_geracao) <= @movimento and tb_nossonumero.seq_remessa_registro is null"
                Else
                    If tipo = "lanc_isstll" Then

                        wsql = "update dbo.tb_nossonumero set dbo.tb_nossonumero.seq_remessa_registro=@sequencia from dbo.tb_nossonumero inner join tb_cadastro_financeiro on tb_nossonumero.contribuinte = tb_cadastro_financeiro.contribuinte and tb_nossonumero.sistema = tb_cadastro_financeiro.sistema and tb_nossonumero.seqsistema = tb_cadastro_financeiro.seqsistema and tb_nossonumero.ano = tb_cadastro_financeiro.ano and tb_nossonumero.mes = tb_cadastro_financeiro.mes and tb_nossonumero.parcela = tb_cadastro_financeiro.parcela and tb_nossonumero.cddivida = tb_cadastro_financeiro.cddivida and tb_nossonumero.cdsubdivida = tb_cadastro_financeiro.cdsubdivida WHERE tb_cadastro_financeiro.pagamento is null and dbo.tb_nossonumero.sistema = 3 and dbo.tb_nossonumero.cddivida = 0 and dbo.tb_nossonumero.cdsubdivida = 0 and dbo.tb_nossonumero.ano = @ano  and convert(date,dbo.tb_nossonumero.data_geracao) >= @movimentoant and convert(date,dbo.tb_nossonumero.data_geracao) <= @movimento and tb_nossonumero.seq_remessa_registro is null"
                    Else
                        If tipo = "lanc_tll" Then

                            wsql = "update dbo.tb_nossonumero set dbo.tb_nossonumero.seq_remessa_registro=@sequencia from dbo.tb_nossonumero inner join tb_cadastro_financeiro on tb_nossonumero.contribuinte = tb_cadastro_financeiro.contribuinte and tb_nossonumero.sistema = tb_cadastro_financeiro.sistema and tb_nossonumero.seqsistema = tb_cadastro_financeiro.seqsistema and tb_nossonumero.ano = tb_cadastro_financeiro.ano and tb_nossonumero.mes = tb_cadastro_financeiro.mes and tb_nossonumero.parcela = tb_cadastro_financeiro.parcela and tb_nossonumero.cddivida = tb_cadastro_financeiro.cddivida and tb_nossonumero.cdsubdivida = tb_cadastro_financeiro.cdsubdivida WHERE tb_cadastro_financeiro.pagamento is null and dbo.tb_nossonumero.sistema = 4 and dbo.tb_nossonumero.cddivida = 0 and dbo.tb_nossonumero.cdsubdivida = 0 and dbo.tb_nossonumero.ano = @ano  and convert(date,dbo.tb_nossonumero.data_geracao) >= @movimentoant and convert(date,dbo.tb_nossonumero.data_geracao) <= @movimento and tb_nossonumero.seq_remessa_registro is null"
                        Else
                            ' The tb_dam update uses the same window and collection type as the
                            ' pass-3 selection.
                            wsql = "update dbo.tb_dam set tb_dam.seq_remessa_registro=@sequencia WHERE dbo.tb_dam.data_geracao >= @movimentoant and dbo.tb_dam.data_geracao <= @movimento and tb_dam.seq_remessa_registro is null and dbo.tb_dam.id_tipo_arrecadacao = @tipo_arrecadacao"
                        End If
                    End If
                End If
            End If

            wupdate.CommandText = wsql
            wupdate.Parameters.Add("@movimento", SqlDbType.Date).Value = dt_movimento
            wupdate.Parameters.Add("@movimentoant", SqlDbType.Date).Value = dt_movimentoant
            wupdate.Parameters.Add("@tipo_arrecadacao", SqlDbType.Int).Value = id_banco
            wupdate.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia
            ' @ano comes from the TxtExercicio text on the form and is converted to Int when the
            ' command runs.
            If wsql.Contains("@ano") Then
                wupdate.Parameters.Add("@ano", SqlDbType.Int).Value = FrmRemessaCNAB240.TxtExercicio.Text
            End If
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wupdate.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            ' A failure is only reported; exportar goes on to log the file with GravarSequencial.
            MsgBox("Erro na atualização de remessa!")
        End Try
    End Sub

    ''' <summary>
    ''' Generates the slips for every notification created on datamovimento for this collection type
    ''' that has geracao_guia S and no reversal. It first clears the current user's data through
    ''' objEmissao_Boleto, then calls GeraImpressao for each notification id. Returns "" or "Erro",
    ''' and exportar does not check the result.
    ''' </summary>
    Public Function GerarNotificacao(ByVal datamovimento As Date, ByVal tipo_arrecadacao As Integer)

        Dim wretornonota As String = ""
        Dim wid As Double = 0

        Try


            Dim dsnot As New DataSet

            'apagando dados do usuário
            objEmissao_Boleto.DeletaDados(WkCodUsuario)

            'buscando dados da notificacao de débitos gerada a ser feito o DAM
            Dim wsqlnota As String = "select * from tb_notificacao where convert(varchar,data_geracao,23)=@datamovimento and geracao_guia='S' and tipo_arrecadacao=@tipo_arrecadacao and data_estorno is null"
            ' Style 23 of CONVERT yields the yyyy-mm-dd date part, so every time of day on
            ' datamovimento matches.
            Dim dansot As New SqlClient.SqlDataAdapter(wsqlnota, conn)
            dansot.SelectCommand.Parameters.Add("@datamovimento", SqlDbType.Date).Value = datamovimento
            dansot.SelectCommand.Parameters.Add("@tipo_arrecadacao", SqlDbType.Int).Value = tipo_arrecadacao
            dansot.Fill(dsnot)

            For Each rownot As DataRow In dsnot.Tables(0).Rows
                wid = rownot("id")
                wretornonota = objEmissao_Boleto.GeraImpressao(tipo_arrecadacao, "", "", wid, "", "", "", "", "", "", "NOTIFICAÇÃO DE DÉBITO(S)", "NOTIFICACAO", 0, "", "", 0, 0, "", "", "", "")
            Next

            Return ""
        Catch ex As Exception

            Return "Erro"

        End Try
    End Function

    ''' <summary>
    ''' Looks up the formatted nosso número that tb_nossonumero_depara maps to this bank, exercise,
    ''' number, due date and value. ExecuteScalar gives Nothing when no row matches, which converts
    ''' to 0, and any exception also returns 0; RegistroDetalheP748 treats 0 as not found.
    ''' </summary>
    Public Function BuscaNossoNumeroFormatadoDepara(ByVal banco As String, ByVal exercicio As Integer, ByVal nossonumero_bw As Double, ByVal vencimento As Date, ByVal valor_guia As Decimal, ByVal alteracao As Boolean)
        Try


            Dim CmSequencia As New SqlClient.SqlCommand("", conn)
            Dim wstring As String = ""
            Dim wnossonumero_formatado As Double = 0

            If alteracao = False Then
                wstring = "Select nossonumero_formatado from tb_nossonumero_depara where banco=@banco and exercicio=@exercicio and nossonumero_bw=@nossonumero_bw and vencimento=@vencimento and valor_guia=@valor_guia"

            Else
                wstring = "Select nossonumero_formatado from tb_nossonumero_depara where banco=@banco and exercicio=@exercicio and nossonumero_bw=@nossonumero_bw and valor_guia=@valor_guia"

            End If


            CmSequencia.CommandText = wstring
            CmSequencia.Parameters.Add("@banco", SqlDbType.Int).Value = banco
            CmSequencia.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            CmSequencia.Parameters.Add("@nossonumero_bw", SqlDbType.BigInt).Value = nossonumero_bw
            If alteracao = False Then
                CmSequencia.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            End If
            CmSequencia.Parameters.Add("@valor_guia", SqlDbType.Decimal).Value = valor_guia
            CmSequencia.CommandTimeout = 120
            CmSequencia.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The Object result converts implicitly to Double; a DBNull value would throw and end
            ' in the Catch, which returns 0.
            wnossonumero_formatado = CmSequencia.ExecuteScalar()
            conn.Close()

            Return wnossonumero_formatado
        Catch ex As Exception

            Return 0


        End Try


    End Function


End Class
