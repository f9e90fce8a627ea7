' Builds a fixed-width text print file for one exercise and one system from SQL Server data and
' writes it to a path the user picks in a save dialog. A few smaller routines fill the form's
' combo boxes and text fields. GerarArquivo drives the work: it reads the chosen collection type,
' writes a header, then for each taxpayer and cadastro pair it gets the body of a detail line from
' DadosIptu or DadosIssTlf and loops over that cadastro's installments, calling barcode builder
' classes for each one. Those builders rely on small lookup functions, each running one query on
' the shared conn. The scalar helpers open conn when it is closed and close it after a successful
' read. Form controls on FrmImpressaoArq are read and written directly, so these methods expect
' that form to exist.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text

'########################################################################################################
'########################### DOCUMENTAÇÃO DO ARQUIVO DE GAUSTO#PAGAMENTO ################################
'########################################################################################################
''' <summary>
''' Writes the print file as one A header line, then for each taxpayer one B line followed by one C
''' line per installment. Form fields are read and written directly, and the shared connection is
''' used.
''' </summary>
Public Class dbImpressaoArq


    'LIMPAR LAYOUT
    Public Sub Limpar()
        ' Resets the form for a new file: the exercise comes from the global WkExercicio, the file
        ' date becomes the current moment, both combos are set to -1 and the comment is cleared.
        ' Setting SelectedValue to -1 leaves no row selected unless a bound row has that value.
        FrmImpressaoArq.TxtExercicio.Text = WkExercicio
        FrmImpressaoArq.TxtDatadoArquivo.Value = Now
        FrmImpressaoArq.CmbArrecadacao.SelectedValue = -1
        FrmImpressaoArq.CmbSistema.SelectedValue = -1
        FrmImpressaoArq.TxtComentario.Text = ""


    End Sub
    ''' <summary>
    ''' Counts unpaid installments (pagamento null, parcela above 0) of this cadastro in this system
    ''' that belong to earlier exercises. The exercise is lowered by one first. For exercise N, a
    ''' row counts when its ano is at most N−1 or its debt-inscription year is below N−1.
    ''' GerarArquivo only tests whether the count is above zero, and sets the S/N flag on the detail
    ''' line from that.
    ''' </summary>
    Function BuscaDebitoAnterior(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal cadastro As Double)
        Dim concmd As New SqlCommand("", conn)
        Dim valor As Integer = 0
        exercicio = exercicio - 1
        concmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and (ano <= @exercicio or year(data_inscricao_divida) < @exercicio) and pagamento is null and parcela > 0"
        concmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        concmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
        concmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        concmd.Connection = conn
        ' Opens the shared connection only when it is closed. The connection is closed again after
        ' the read, so a caller that had it open finds it closed afterwards.
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' count(*) always returns exactly one row, so the scalar here is a number and never
        ' Nothing.
        valor = concmd.ExecuteScalar
        conn.Close()
        Return valor
    End Function
    ''' <summary>
    ''' Fills the agency and cedente text boxes from the collection-type row joined to its bank.
    ''' Rows(0) raises when the id has no matching row, and nothing in this method catches that.
    ''' </summary>
    Sub AlimentaBancoCedente(ByVal id_arrecadacao As Integer)
        Dim cadBanco As New DataSet
        Dim daCadTipoArrecadacao As New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = @id", conn)
        daCadTipoArrecadacao.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id_arrecadacao
        daCadTipoArrecadacao.Fill(cadBanco)
        Dim rowTipoArrecadacao As DataRow = cadBanco.Tables(0).Rows(0)
        FrmImpressaoArq.TxtCedente.Text = rowTipoArrecadacao("convenio_cedente").ToString
        FrmImpressaoArq.TxtAgencia.Text = rowTipoArrecadacao("agencia").ToString

    End Sub
    ''' <summary>
    ''' Binds CmbArrecadacao to every collection type. Each entry shows bank code, bank description
    ''' and type joined by ' - ', and the type id is the value. Any failure is swallowed and leaves
    ''' the combo as it was.
    ''' </summary>
    Sub AlimentaTipoArrecadacao()
        Try
            Dim DATIPOARRECAD As New SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id order by tb_cadbanc.descricao", conn)
            Dim DTTIPOARRECAD As New DataSet
            DATIPOARRECAD.Fill(DTTIPOARRECAD)
            FrmImpressaoArq.CmbArrecadacao.DataSource = DTTIPOARRECAD.Tables(0).DefaultView
            FrmImpressaoArq.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmImpressaoArq.CmbArrecadacao.ValueMember = "id"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Binds CmbSistema to tb_sistemas, showing 'codigo - descricao' with codigo as the value. It
    ''' then blanks agency and cedente so the next collection-type choice refills them. Errors are
    ''' swallowed. Because the clearing comes after the fill, a failed query leaves the two text
    ''' boxes with their old text.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            ' CAST to varchar(max) keeps the whole description in the list.
            Dim Dasistema As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim dtsistema As New DataSet
            Dasistema.Fill(dtsistema)
            FrmImpressaoArq.CmbSistema.DataSource = dtsistema.Tables(0).DefaultView
            FrmImpressaoArq.CmbSistema.DisplayMember = "coluna12"
            FrmImpressaoArq.CmbSistema.ValueMember = "codigo"
            FrmImpressaoArq.TxtAgencia.Text = ""
            FrmImpressaoArq.TxtCedente.Text = ""
        Catch ex As Exception


        End Try
    End Sub

    'GERAR ARQUIVO
    Function GerarArquivo(ByVal exercicio As Integer, ByVal data_geracao As String, ByVal tipo_Arrecadacao As Integer, ByVal sistema As Integer, ByVal comentarios As String, ByVal agencia As String, ByVal cedente As String, ByVal chiss As Boolean)
        ' Produces the print file. It returns the path plus a success text, or an empty string
        ' when the save dialog is cancelled. The single-payment discount percentage and the fixed
        ' expense amount are read once, up front, for this exercise and system, and reused for
        ' every installment. The agencia argument is replaced by the collection type's own agency
        ' before the header is built. The cedente argument goes into the header exactly as passed.
        ' Each line is checked against its expected length: a message box warns on a mismatch, but
        ' the line is still written.
        Dim msg As String = ""
        ' Both helpers return 0 when tb_vencimento has no row or the column is null. A percentage
        ' of 0 switches the discount off, because the test below requires a value above 0.
        Dim aVlrDescontoFin As Decimal = CDec(BuscaDesconto(exercicio, sistema))
        Dim aVlrExpFinanceiro As Decimal = CDec(BuscaExpedienteFinanceiro(exercicio, sistema))

        Dim conta_rem As String = ""


        'Variaveis específicas para cada tipo de registro
        Dim regA As String = ""
        Dim regB As String = ""
        Dim regC As String = ""

        Dim sequencia As String = "0"

        'Declaração do Reosurces
        Dim objBw33bSR As New dbBarra033SemRegistro
        Dim objBw00bSR As New dbBarraBBSemRegistro
        Dim objBw33b_240 As New dbBarra033_240
        Dim objBw33b_240REG As New dbBarra033_240REG
        Dim objBw33_GSR As New dbBarra033_Santander
        Dim objBwCaixaSR As New dbBarraCaixaFederalSR
        Dim objBwCaixaRG As New dbBarraCaixaFederalRG

        Dim objBw00bC240 As New dbBarra237SemRegistro
        Dim objArrecada As New dbArrecadacao

        Dim pCedente As String = ""
        Dim pCarteira As String = ""
        Dim codigobarra As String = ""
        Dim linhadigitavel As String = ""
        Dim nossonumero As String = ""
        Dim pDigito As String = "" 'Dígito do nosso número

        Dim vlrBoleto As Decimal = 0

        Dim vetor = New ArrayList

        Dim vencto As Object

        Dim pBanco As String = "" 'Código do Banco
        Dim pApd As String = "" 'Aceita Pagamento Apos o Vencimento
        Dim pTpSeg As String = "" 'Tipo de Segmento

        Dim pUrlPix As String = ""
        ' Set once per taxpayer to 'S' or 'N' from BuscaDebitoAnterior, then appended to the B
        ' line.
        Dim pIndImpDbAnt As String = ""

        Dim saveFileDialog As SaveFileDialog = New SaveFileDialog()

        saveFileDialog.InitialDirectory = "C:\"

        ' The suggested name joins exercise and system, e.g. '<exercicio>_2_imp.txt' for system 2.
        saveFileDialog.FileName = exercicio & "_" & sistema & "_imp.txt"

        saveFileDialog.Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"
        ' Everything below runs only when the user confirms a path. On cancel, the method returns
        ' the empty msg.
        If saveFileDialog.ShowDialog() = DialogResult.OK Then

            'Inicia o preenchimento do imagem como aguarde
            FrmImpressaoArq.PictureCarregando.Visible = True
            FrmImpressaoArq.PictureCarregando.Refresh()

            ' FileMode.Create truncates any existing file at that path. Encoding.Default is the
            ' platform's default encoding, so accented text is written in it. If a query throws
            ' midway, the Using block still disposes the writer, which flushes the lines written
            ' so far; the result is a partial file.
            Using arquivo As New StreamWriter(New FileStream(saveFileDialog.FileName, FileMode.Create), System.Text.Encoding.Default)

            '############################ BUSCA INFORMAÇÕES DO TIPO DE ARRECADAÇÃO ###########################################
            Dim dsTpArrecad As New DataSet
            ' Reads the chosen collection type again with the same query as AlimentaBancoCedente;
            ' Rows(0) raises if the id does not exist. The row supplies the values the barcode
            ' builders need: bank code, collection type name, cedente agreement, agency, account,
            ' the accept-after-due flag and the segment.
            Dim daTpArrecadacao As New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = @id", conn)
            daTpArrecadacao.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = tipo_Arrecadacao
            daTpArrecadacao.Fill(dsTpArrecad)
            Dim TpArrecadacao As DataRow = dsTpArrecad.Tables(0).Rows(0)
            pBanco = TpArrecadacao("banc").ToString
            pCarteira = TpArrecadacao("tipo").ToString
            pCedente = TpArrecadacao("convenio_cedente").ToString
            ' Only the first two characters of carteira are kept. The branch for bank '104'
            ' requires them to equal 'RG', and two other builders receive them as an argument.
            Dim pTpCarteira = Mid(TpArrecadacao("carteira").ToString, 1, 2)
            agencia = TpArrecadacao("agencia").ToString
            conta_rem = TpArrecadacao("conta").ToString
            pApd = TpArrecadacao("recebe_aposvencto").ToString
            pTpSeg = TpArrecadacao("segmento").ToString

            '###################################GERAÇÃO DO REGISTRO TIPO A##########################################################################
            regA = "A"
            regA += sequencia.PadLeft(6, "0")
            regA += "0002" 'Cobrança
            regA = regA & Mid(data_geracao, 1, 2) & Mid(data_geracao, 4, 2) & Mid(data_geracao, 7, 4)
            regA += Mid(agencia.PadLeft(4, "0"), 1, 4)
            ' PadRight only widens. A cedente longer than 14 characters, or a comment longer than
            ' 50, is kept whole and makes the line longer than 700, which trips the check below.
            regA += cedente.PadRight(14, " ")

            regA += comentarios.PadRight(50, " ") 'espaços para comentários
            regA += Space(612)

            regA += "A"

            ' This is a warning only; the line is written whatever its length.
            If Not Len(regA) = 700 Then
                MsgBox("Erro na Geração da Linha tipo A")
            End If
            arquivo.WriteLine(regA)
            sequencia = sequencia + 1


            '###################################BUSCA CONTRIBUINTE####################################################################################
            Dim idscontribuinte As New DataSet
            ' Selects each distinct (contribuinte, seqsistema) pair that has current-exercise,
            ' non-debt rows: cddivida and cdsubdivida are 0 and data_inclusao_divida is null.
            ' Results come in seqsistema order. A cadastro whose rows carry two different
            ' taxpayers appears twice. Each occurrence writes its own B line followed by the same
            ' installments, because the installment query does not filter by taxpayer.
            Dim DAcontribuinte As New SqlDataAdapter("select contribuinte,seqsistema from tb_cadastro_financeiro where sistema=@sistema and ano = @exercicio and cddivida=0 and cdsubdivida=0 and data_inclusao_divida is null group by contribuinte,seqsistema ORDER BY SEQSISTEMA", conn)


            DAcontribuinte.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            DAcontribuinte.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            DAcontribuinte.Fill(idscontribuinte)

            For Each rowContribuinte As DataRow In idscontribuinte.Tables(0).Rows


                '############################ PREENCHE REGISTRO TIPO B ############################################################################################
                regB = "B"
                regB += sequencia.PadLeft(6, "0")

                If sistema = 2 Then 'Imobiliario

                    regB &= DadosIptu(exercicio, rowContribuinte("seqsistema"))
                End If

                If sistema = 3 Or sistema = 4 Then 'Issqn ou Tlf
                    regB &= DadosIssTlf(exercicio, rowContribuinte("seqsistema"), sistema)
                End If

                Dim tamanhoLinhaB As String = Len(regB)

                ' The check runs before three more parts are appended: the debt flag, the CPF/CNPJ
                ' and, for system 2, the 200 city characters. Finished B lines are therefore
                ' 1274+1+14 = 1289 characters for systems 3 and 4, and 1489 for system 2.
                If Not Len(regB) = 1274 Then
                    MsgBox("Erro na Geração da Linha tipo B, cadastro: " & rowContribuinte("seqsistema"))
                End If


                ' Any unpaid earlier installment, whatever its amount, sets the flag to 'S'.
                If CInt(BuscaDebitoAnterior(exercicio, sistema, rowContribuinte("seqsistema"))) > 0 Then
                    pIndImpDbAnt = "S" 'Sim
                Else
                    pIndImpDbAnt = "N" 'Não
                End If

                regB += pIndImpDbAnt 'Indicador de Impressão de Débitos Anteriores

                ' BuscaCpfCnpjPagagor raises when the taxpayer code has no row. Blank CPF and CNPJ
                ' give an empty string, which becomes 14 spaces below.
                Dim CPFCNPJ As String = BuscaCpfCnpjPagagor(rowContribuinte("contribuinte"))

                ' A missing document is reported only for the registered 240-position collection
                ' type named here. The message does not stop the run, and the line is still
                ' written with spaces in that field.
                If pCarteira = "Cob. Reg. 240 Posições Santander" Then 'Santander Cobrança 240 Caracteres
                    If CPFCNPJ = "" Then
                        MsgBox("Problemas no cpf/cnpj do contribuinte cadastrado sob n.º: " & rowContribuinte("contribuinte"))
                    End If
                End If

                ' Right-aligned in 14 characters. A longer value keeps only its first 14.
                regB += Mid(CPFCNPJ.PadLeft(14, " "), 1, 14)

                '############################ PREENCHE REGISTRO TIPO B ############################################################################################
                'INICIO DO CÓDIGO DADOS COMPLEMENTARES IPTU

                Dim DadosIptuCidDesc As String = ""

                ' For system 2, the 200-character block from DadosIptuCidade (city, state,
                ' neighbourhood and CEP, 50 characters each) is appended after the document
                ' number. For other systems DadosIptuCidDesc stays empty and regB is written
                ' unchanged.
                If sistema = 2 Then
                    DadosIptuCidDesc = regB & DadosIptuCidade(exercicio, rowContribuinte("seqsistema"))
                End If

                If Not DadosIptuCidDesc = "" Then
                    regB = DadosIptuCidDesc
                End If


                'FIM DO CÓDIGO DADOS COMPLEMENTARES IPTU

                arquivo.WriteLine(regB)

                Dim NomeImagemDaRemessa As String = ""


                sequencia = sequencia + 1
                '##############################################GERANDO PARCELAS################################################################
                Dim dsparcelas As New DataSet
                ' Loads this cadastro's installments for the exercise, using the same non-debt
                ' filters as the taxpayer query. They are ordered by parcela, so the single
                ' payment (parcela 0) comes before numbered installments. Each row becomes one C
                ' line.
                Dim DAparcela As New SqlDataAdapter("select * from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@seqsistema and ano = @exercicio and cddivida=0 and cdsubdivida=0 and data_inclusao_divida is null order by sistema,seqsistema,ano,parcela", conn)

                DAparcela.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                DAparcela.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                DAparcela.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = rowContribuinte("seqsistema")
                DAparcela.Fill(dsparcelas)
                For Each rowParcelas As DataRow In dsparcelas.Tables(0).Rows

                    ' Reset per installment so an image reference never carries over from the
                    ' previous one. Value, barcode, digitable line, number field and pDigito are
                    ' not reset here. When no branch below matches, they keep the previous
                    ' installment's values.
                    NomeImagemDaRemessa = ""

                    ' The installment record starts with 'C', the 6-digit sequence, seqsistema
                    ' zero-padded to 15 and parcela zero-padded to 3 (parcela 0 gives '000').
                    regC = "C"
                    regC += sequencia.PadLeft(6, "0")
                    regC += rowParcelas("seqsistema").ToString.PadLeft(15, "0")
                    regC += Mid((rowParcelas("parcela").ToString.PadLeft(3, "0")), 1, 3)

                    ' The branches below are chosen by bank code, collection type name and
                    ' carteira prefix. Each one sets the value, barcode, digitable line and the
                    ' 20-character number field. This first branch tests only the type name, so it
                    ' applies whatever the bank is.
                    If pCarteira = "Arrecadação" Then 'Santander Arrecadação

                        ' valor passes through ToString and back into a Decimal, so it is parsed
                        ' in the current culture.
                        vlrBoleto = rowParcelas("valor").ToString

                        ' The discount applies only to the single payment (parcela 0) and only
                        ' when the percentage is above 0. When there is an expense amount, the
                        ' percentage is taken on the value minus that amount, and the amount is
                        ' added back afterwards. Example: valor 1000.00, expense 5.00, discount 10
                        ' gives 995.00, minus round(9.95 × 10, 2) = 99.50, giving 895.50, plus
                        ' 5.00 gives 900.50. Without an expense: 1000.00 − 100.00 = 900.00. The
                        ' same block repeats in every branch below.
                        If aVlrDescontoFin > 0 And rowParcelas("parcela") = 0 Then
                            If Not aVlrExpFinanceiro = 0 Then

                                vlrBoleto = vlrBoleto - aVlrExpFinanceiro
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                                vlrBoleto = vlrBoleto + aVlrExpFinanceiro
                            Else
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                            End If
                        End If


                        ' dbArrecadacao builds the barcode from cedente, the discounted value,
                        ' nosso número, due date, parcela, the accept-after-due flag and the
                        ' segment. The digitable line derived from it has its spaces removed
                        ' before it is written.
                        codigobarra = objArrecada.GERACODIGODEBARRA(pCedente, vlrBoleto, rowParcelas("nossonumero").ToString, CDate(rowParcelas("vencimento").ToString), CInt(rowParcelas("parcela").ToString), pApd, pTpSeg)
                        linhadigitavel = objArrecada.LinhaDigitavel(codigobarra)

                        nossonumero = rowParcelas("nossonumero").ToString
                        cedente = pCedente
                        codigobarra = codigobarra
                        linhadigitavel = Replace(linhadigitavel, " ", "")

                        ' The number field is nosso número right-aligned in 20 characters. This
                        ' branch does not touch pDigito.
                        pUrlPix = nossonumero
                        pUrlPix = pUrlPix.PadLeft(20, " ")

                        ' With bank '001' the installment also gets an image reference. The first
                        ' source is the codepix stored in tb_pix_controle for exactly this bank,
                        ' number, due date, value, system, cadastro, year, month and parcela.
                        ' Because the match includes the discounted value, a row saved with a
                        ' different amount is not found.
                        If pBanco = "001" Then 'Pix URL

                            NomeImagemDaRemessa = BuscaUrlPix(pBanco, rowParcelas("nossonumero"), rowParcelas("vencimento"), vlrBoleto, rowParcelas("sistema"), rowParcelas("seqsistema"), rowParcelas("ano"), rowParcelas("mes"), rowParcelas("parcela"))

                            ' Fallback: the first url_qrcode in tb_retorno_remessa whose
                            ' nossonumero_bw, cast to bigint, equals this nosso número. A null
                            ' column or no row leaves the reference empty, which is written as 255
                            ' spaces.
                            If NomeImagemDaRemessa = "" Then
                                Dim dsRetornoRemessa = New DataSet
                                Dim daRetornoRemessa = New SqlDataAdapter("Select url_qrcode from tb_retorno_remessa where CAST(nossonumero_bw as bigint) = @nossonumero", conn)
                                daRetornoRemessa.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = rowParcelas("nossonumero")
                                daRetornoRemessa.Fill(dsRetornoRemessa)

                                If dsRetornoRemessa.Tables(0).Rows.Count > 0 Then
                                    Dim DtRemessa As DataRow = dsRetornoRemessa.Tables(0).Rows(0)
                                    If Not Information.IsDBNull(DtRemessa("url_qrcode")) Then
                                        NomeImagemDaRemessa = DtRemessa("url_qrcode").ToString
                                    End If
                                End If
                            End If

                        End If

                    End If

                    ' Branch for bank '033' with the collection type named here. The builder
                    ' returns barcode, digitable line and a check digit. The printed number
                    ' becomes nosso número, a space and that digit; the digit is also written on
                    ' its own in the 1-character field.
                    If pBanco = "033" And pCarteira = "Cob. Sem Registro Santander" Then ' Santander Cobrança sem Registro

                        vlrBoleto = rowParcelas("valor").ToString

                        If aVlrDescontoFin > 0 And rowParcelas("parcela") = 0 Then
                            If Not aVlrExpFinanceiro = 0 Then

                                vlrBoleto = vlrBoleto - aVlrExpFinanceiro
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                                vlrBoleto = vlrBoleto + aVlrExpFinanceiro
                            Else
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                            End If
                        End If

                        ' The builder receives agency, cedente, nosso número, the discounted value
                        ' and the due date parsed from text.
                        vetor = objBw33_GSR.GERARBOLETO(agencia, pCedente, rowParcelas("nossonumero").ToString, vlrBoleto, CDate(rowParcelas("vencimento").ToString))


                        nossonumero = rowParcelas("nossonumero").ToString
                        nossonumero = nossonumero & " " & vetor(2).ToString

                        pDigito = vetor(2).ToString

                        cedente = agencia & " / " & pCedente
                        codigobarra = vetor(0).ToString
                        linhadigitavel = vetor(1).ToString

                        pUrlPix = nossonumero
                        pUrlPix = pUrlPix.PadLeft(20, " ")

                    End If

                    ' Same pattern as the branch above, with dbBarra033_240 as the builder, for
                    ' the 240-position collection type on bank '033'.
                    If pBanco = "033" And pCarteira = "Cobrança 240 Posições" Then 'Cobrança 240 Santander

                        vlrBoleto = rowParcelas("valor").ToString

                        If aVlrDescontoFin > 0 And rowParcelas("parcela") = 0 Then
                            If Not aVlrExpFinanceiro = 0 Then

                                vlrBoleto = vlrBoleto - aVlrExpFinanceiro
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                                vlrBoleto = vlrBoleto + aVlrExpFinanceiro
                            Else
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                            End If
                        End If

                        vetor = objBw33b_240.GERARBOLETO(agencia, pCedente, rowParcelas("nossonumero").ToString, vlrBoleto, CDate(rowParcelas("vencimento").ToString))


                        nossonumero = rowParcelas("nossonumero").ToString
                        nossonumero = nossonumero & " " & vetor(2).ToString

                        pDigito = vetor(2).ToString

                        cedente = agencia & " / " & pCedente
                        codigobarra = vetor(0).ToString
                        linhadigitavel = vetor(1).ToString

                        pUrlPix = nossonumero
                        pUrlPix = pUrlPix.PadLeft(20, " ")

                    End If

                    ' Registered 240-position variant on bank '033', built by dbBarra033_240REG.
                    ' Number and digit are laid out the same way as in the two branches above.
                    If pBanco = "033" And pCarteira = "Cob. Reg. 240 Posições Santander" Then ' Santander Cobrança 240 Caracteres

                        vlrBoleto = rowParcelas("valor").ToString

                        If aVlrDescontoFin > 0 And rowParcelas("parcela") = 0 Then
                            If Not aVlrExpFinanceiro = 0 Then

                                vlrBoleto = vlrBoleto - aVlrExpFinanceiro
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                                vlrBoleto = vlrBoleto + aVlrExpFinanceiro
                            Else
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                            End If
                        End If

                        vetor = objBw33b_240REG.GERARBOLETO(agencia, pCedente, rowParcelas("nossonumero").ToString, vlrBoleto, CDate(rowParcelas("vencimento").ToString))


                        nossonumero = rowParcelas("nossonumero").ToString
                        nossonumero = nossonumero & " " & vetor(2).ToString

                        pDigito = vetor(2).ToString

                        cedente = agencia & " / " & pCedente
                        codigobarra = vetor(0).ToString
                        linhadigitavel = vetor(1).ToString

                        pUrlPix = nossonumero
                        pUrlPix = pUrlPix.PadLeft(20, " ")

                    End If

                    ' The unregistered type on bank '033' uses dbBarra033SemRegistro, which also
                    ' receives the two-character carteira prefix. Here number and digit are joined
                    ' with '-' instead of a space.
                    If pBanco = "033" And pCarteira = "Cobrança Sem Registro" Then ' Santander Cobrança 112

                        vlrBoleto = rowParcelas("valor").ToString

                        If aVlrDescontoFin > 0 And rowParcelas("parcela") = 0 Then
                            If Not aVlrExpFinanceiro = 0 Then

                                vlrBoleto = vlrBoleto - aVlrExpFinanceiro
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                                vlrBoleto = vlrBoleto + aVlrExpFinanceiro
                            Else
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                            End If
                        End If

                        vetor = objBw33bSR.GerarBoleto(rowParcelas("nossonumero").ToString, vlrBoleto, rowParcelas("vencimento").ToString, agencia, pCedente, pTpCarteira)

                        nossonumero = rowParcelas("nossonumero").ToString
                        nossonumero = nossonumero & "-" & vetor(2).ToString

                        pDigito = vetor(2).ToString

                        cedente = agencia & " / " & pCedente
                        codigobarra = vetor(0).ToString
                        linhadigitavel = vetor(1).ToString

                        pUrlPix = nossonumero
                        pUrlPix = pUrlPix.PadLeft(20, " ")

                    End If

                    ' Bank '001' with either collection type named here. dbBarraBBSemRegistro
                    ' receives cedente and the carteira prefix. The number field becomes cedente
                    ' followed by nosso número zero-padded to 10; for example, a 7-character
                    ' cedente gives 17 characters, which are right-aligned in 20 further down.
                    ' This branch does not set pDigito.
                    If pBanco = "001" And (pCarteira = "Cobrança Sem Registro" Or pCarteira = "Cob. Simples Com Registro 17/19") Then  ' BB Cobrança sem Registro

                        vlrBoleto = rowParcelas("valor").ToString

                        If aVlrDescontoFin > 0 And rowParcelas("parcela") = 0 Then
                            If Not aVlrExpFinanceiro = 0 Then

                                vlrBoleto = vlrBoleto - aVlrExpFinanceiro
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                                vlrBoleto = vlrBoleto + aVlrExpFinanceiro
                            Else
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                            End If
                        End If

                        vetor = objBw00bSR.GerarBoleto(rowParcelas("nossonumero").ToString, vlrBoleto, rowParcelas("vencimento").ToString, pCedente, pTpCarteira)

                        nossonumero = rowParcelas("nossonumero").ToString
                        nossonumero = nossonumero.PadLeft(10, "0")
                        nossonumero = pCedente & nossonumero

                        cedente = agencia & " / " & pCedente
                        codigobarra = vetor(0).ToString
                        linhadigitavel = vetor(1).ToString

                        pUrlPix = nossonumero


                        ' The image reference uses the same two-step search as the first branch:
                        ' codepix first, then the stored QR URL.
                        If pBanco = "001" Then 'Pix URL

                            NomeImagemDaRemessa = BuscaUrlPix(pBanco, rowParcelas("nossonumero"), rowParcelas("vencimento"), vlrBoleto, rowParcelas("sistema"), rowParcelas("seqsistema"), rowParcelas("ano"), rowParcelas("mes"), rowParcelas("parcela"))

                            If NomeImagemDaRemessa = "" Then
                                Dim dsRetornoRemessa = New DataSet
                                Dim daRetornoRemessa = New SqlDataAdapter("Select url_qrcode from tb_retorno_remessa where CAST(nossonumero_bw as bigint) = @nossonumero", conn)
                                daRetornoRemessa.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = rowParcelas("nossonumero")
                                daRetornoRemessa.Fill(dsRetornoRemessa)

                                If dsRetornoRemessa.Tables(0).Rows.Count > 0 Then
                                    Dim DtRemessa As DataRow = dsRetornoRemessa.Tables(0).Rows(0)
                                    If Not Information.IsDBNull(DtRemessa("url_qrcode")) Then
                                        NomeImagemDaRemessa = DtRemessa("url_qrcode").ToString
                                    End If
                                End If
                            End If

                        End If


                    End If


                    ' Bank '104', 240-position type, carteira prefix 'RG'. MontarBarra receives
                    ' agency, cedente, nosso número, value and the due date as text. Its item 2
                    ' replaces the printed number entirely, and this branch does not set pDigito.
                    If pBanco = "104" And pCarteira = "Cobrança 240 Posições" And pTpCarteira = "RG" Then ' Caixa com Registro

                        vlrBoleto = rowParcelas("valor").ToString

                        If aVlrDescontoFin > 0 And rowParcelas("parcela") = 0 Then
                            If Not aVlrExpFinanceiro = 0 Then

                                vlrBoleto = vlrBoleto - aVlrExpFinanceiro
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                                vlrBoleto = vlrBoleto + aVlrExpFinanceiro
                            Else
                                vlrBoleto = vlrBoleto - (Math.Round(((vlrBoleto / 100) * aVlrDescontoFin), 2))
                            End If
                        End If

                        nossonumero = rowParcelas("nossonumero").ToString
                        vetor = objBwCaixaRG.MontarBarra(agencia, pCedente, nossonumero, vlrBoleto, rowParcelas("vencimento").ToString)

                        vencto = rowParcelas("vencimento")

                        nossonumero = vetor(2).ToString
                        cedente = Mid(agencia, 1, 4) & "/" & Mid(pCedente, 1, 6) & "-" & Mid(pCedente, 7, 1)
                        codigobarra = vetor(0).ToString
                        linhadigitavel = vetor(1).ToString

                        pUrlPix = nossonumero
                    End If


                    ' Number field: padded to at least 20 characters, then the first 20 are kept,
                    ' so a longer value loses its rightmost characters.
                    regC += Mid(pUrlPix.PadLeft(20, " "), 1, 20)
                    ' PadLeft(1) only widens. An empty digit becomes one space, but a longer item
                    ' 2 from a builder widens the line past 705.
                    regC += pDigito.ToString.PadLeft(1, " ")

                    ' The value is written as digits without a decimal comma, zero-padded to 18.
                    ' In a culture whose decimal separator is a comma, 900,50 becomes 90050 and
                    ' then 000000000000090050. Only commas are removed, so with a period separator
                    ' the period stays in the field.
                    regC += Mid(Replace(vlrBoleto, ",", "").ToString.PadLeft(18, "0"), 1, 18)

                    ' The due date is converted to text in the current culture's short date format
                    ' and '/' is removed. A dd/MM/yyyy format gives 8 characters; other formats
                    ' change the width.
                    regC += Replace(CDate(rowParcelas("vencimento").ToString), "/", "")
                    regC += Space(8)

                    ' The single payment (parcela 0) gets the one-off message text and numbered
                    ' installments get the installment message. Both are read from the form for
                    ' every line and padded or cut to 80 characters.
                    If rowParcelas("parcela") = 0 Then
                        regC += Mid(FrmImpressaoArq.TxtMensagemUnica.Text.ToString.PadRight(80, " "), 1, 80)
                    Else
                        regC += Mid(FrmImpressaoArq.TxtMensagemParcelas.Text.ToString.PadRight(80, " "), 1, 80)
                    End If

                    ' The barcode is padded or cut to 44 characters and the digitable line to 54.
                    regC += Mid(codigobarra.ToString.PadRight(44, " "), 1, 44)
                    regC += Mid(linhadigitavel.ToString.PadRight(54, " "), 1, 54)
                    ' The image reference is only padded, never cut. A reference longer than 255
                    ' characters lengthens the line and trips the 705 check.
                    NomeImagemDaRemessa = NomeImagemDaRemessa.ToString.PadRight(255, " ")

                    regC += NomeImagemDaRemessa

                    ' C line layout: 1+6+15+3+20+1+18+8+8+80+44+54+255+191+1 = 705 characters.
                    regC += Space(191)
                    regC += "C"


                    If Not Len(regC) = 705 Then
                        MsgBox("Erro na Geração da Linha tipo C, cadastro: " & rowParcelas("seqsistema"))
                    End If

                    ' Each C line takes the next sequence number right after its B line or the
                    ' previous C line.
                    arquivo.WriteLine(regC)
                    sequencia = sequencia + 1

                    ' Lets the window process pending messages after each installment, so the form
                    ' keeps repainting during a long run.
                    My.Application.DoEvents()

                Next


            Next

            End Using

            '#######################################################################################################################################

            msg = saveFileDialog.FileName & " gerado com sucesso!"
        End If
        Return msg
    End Function
    ''' <summary>
    ''' Builds the 1267-character IPTU body of a B line for one cadastro and exercise from its
    ''' tb_cadastro_iptu row. The body holds identity and names, delivery and property addresses,
    ''' areas, per-m² and venal values, rate, amount charged and flags, then the seven fee slots
    ''' from TaxasIptu and a closing 'B'. Text fields are padded right with spaces, numbers are
    ''' padded left with zeros, and Mid then cuts each to its width. Null columns give spaces or
    ''' zeros of the same width. Rows(0) raises when the cadastro has no row for the exercise.
    ''' </summary>
    Function DadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)

        Dim endereco As String = ""
        Dim dadosiptu As String = ""
        Dim vetor = New ArrayList
        ' sequencial never changes, so the sequence field written below is always '000001'.
        Dim sequencial As Double = 1 'WkSequencia
        '########################### BUSCA INFORMAÇÕES DO CADASTRO IMOBILIÁRIO #################################################################################
        Dim itens_iptu As New DataSet
        Dim iptu As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        iptu.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        iptu.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        iptu.Fill(itens_iptu)

        Dim linha_iptu As DataRow = itens_iptu.Tables(0).Rows(0)

        'REGISTRO DE HEADER DO SERVIÇO'------------------------------------
        endereco = ""


        ' The cadastro is zero-padded to 15 characters and cut to 15.
        dadosiptu = Mid(linha_iptu("cadastro").ToString.PadLeft(15, "0"), 1, 15)

        If Not Information.IsDBNull(linha_iptu("quadra")) Then
            dadosiptu += Mid(linha_iptu("quadra").ToString.PadRight(8, " "), 1, 8)
        Else
            dadosiptu += Space(8)
        End If

        If Not Information.IsDBNull(linha_iptu("lote_inscricao")) Then
            dadosiptu += Mid(linha_iptu("lote_inscricao").ToString.PadRight(20, " "), 1, 20)
        Else
            dadosiptu += Space(20)
        End If

        'CONTRIBUINTE
        If Not Information.IsDBNull(linha_iptu("contribuinte")) Then
            ' The taxpayer name is looked up by code. BuscaContribuinte returns '' on any failure,
            ' which gives 50 spaces.
            dadosiptu += Mid(BuscaContribuinte(linha_iptu("contribuinte")).ToString.PadRight(50, " "), 1, 50)
        Else
            dadosiptu += Space(50)
        End If

        If Not Information.IsDBNull(linha_iptu("contribuinte")) Then
            dadosiptu += Mid(BuscaContribuinte(linha_iptu("contribuinte")).ToString.PadRight(50, " "), 1, 50)
        Else
            dadosiptu += Space(50)
        End If

        'IMOVEL
        If Not Information.IsDBNull(linha_iptu("compromissario")) Then
            dadosiptu += Mid(linha_iptu("compromissario").ToString.PadRight(50, " "), 1, 50)
        Else
            dadosiptu += Space(50)
        End If


        'ENTREGA
        If Not Information.IsDBNull(linha_iptu("endereco_entrega")) Then
            ' The delivery address is the street, then ', N.º ' and the number when a number is
            ' present, cut to 60 characters.
            endereco = linha_iptu("endereco_entrega")

            If Not Information.IsDBNull(linha_iptu("numero_entrega")) Then
                endereco = endereco & ", N.º " & linha_iptu("numero_entrega")
            End If

            dadosiptu += Mid(endereco.PadRight(60, " "), 1, 60)
        Else
            dadosiptu += Space(60)
        End If

        endereco = ""

        If Not Information.IsDBNull(linha_iptu("complemento_entrega")) Then
            dadosiptu += Mid(linha_iptu("complemento_entrega").ToString.PadRight(30, " "), 1, 30)
        Else
            dadosiptu += Space(30)
        End If

        If Not Information.IsDBNull(linha_iptu("bairro_entrega")) Then
            dadosiptu += Mid(linha_iptu("bairro_entrega").ToString.PadRight(50, " "), 1, 50)
        Else
            dadosiptu += Space(50)
        End If

        If Not Information.IsDBNull(linha_iptu("cidade_entrega")) Then
            ' The city and state columns hold ids that are resolved to a city name and a
            ' two-character abbreviation. A failed lookup yields blanks of the field's width.
            dadosiptu += Mid(BuscaCidade(linha_iptu("cidade_entrega")).ToString.PadRight(30, " "), 1, 30)
        Else
            dadosiptu += Space(30)
        End If

        If Not Information.IsDBNull(linha_iptu("uf_entrega")) Then
            dadosiptu += Mid(BuscaEstado(linha_iptu("uf_entrega")).ToString.PadRight(2, " "), 1, 2)
        Else
            dadosiptu += Space(2)
        End If

        If Not Information.IsDBNull(linha_iptu("cep_entrega")) Then
            dadosiptu += Mid(linha_iptu("cep_entrega").ToString.PadRight(9, " "), 1, 9)
        Else
            dadosiptu += Space(9)
        End If

        'IMOVEL
        If Not Information.IsDBNull(linha_iptu("codigo_logradouro")) Then
            ' The property street comes from tb_logradouro by code. With no active street row, the
            ' text is just ', N.º ' plus the number, or nothing.
            endereco = BuscaLogradouro(linha_iptu("codigo_logradouro"))

            If Not Information.IsDBNull(linha_iptu("numero")) Then
                endereco = endereco & ", N.º " & linha_iptu("numero")
            End If

            dadosiptu += Mid(endereco.PadRight(60, " "), 1, 60)
        Else
            dadosiptu += Space(60)
        End If

        If Not Information.IsDBNull(linha_iptu("complemento")) Then
            dadosiptu += Mid(linha_iptu("complemento").ToString.PadRight(30, " "), 1, 30)
        Else
            dadosiptu += Space(30)
        End If

        If Not Information.IsDBNull(linha_iptu("bairro")) Then
            dadosiptu += Mid(linha_iptu("bairro").ToString.PadRight(50, " "), 1, 50)
        Else
            dadosiptu += Space(50)
        End If

        'Verifica se existira área do terreno
        If Not Information.IsDBNull(linha_iptu("terreno")) Then
            ' Area with the comma removed and zeros on the left; in a comma-decimal culture,
            ' 250,75 becomes 25075 and then 000000000000025075.
            dadosiptu += Mid(Replace(CStr(linha_iptu("terreno")), ",", "").ToString.PadLeft(18, "0"), 1, 18)
        Else
            dadosiptu += "000000000000000000"
        End If

        If Not Information.IsDBNull(linha_iptu("edificacao")) Then
            dadosiptu += Mid(Replace(CStr(linha_iptu("edificacao")), ",", "").ToString.PadLeft(18, "0"), 1, 18)
        Else
            dadosiptu += "000000000000000000"
        End If

        If Not Information.IsDBNull(linha_iptu("codigo_setor")) Then
            dadosiptu += Mid(linha_iptu("codigo_setor").ToString.PadLeft(3, "0"), 1, 3)
        Else
            dadosiptu += "000"
        End If

        If Not Information.IsDBNull(linha_iptu("codigo_setor")) Then
            dadosiptu += Mid(linha_iptu("codigo_setor").ToString.PadLeft(3, "0"), 1, 3)
        Else
            dadosiptu += "000"
        End If

        'Valor M² Territorial
        If Not Information.IsDBNull(linha_iptu("valor_venal_territorial")) Then
            ' Land value per m² is territorial value ÷ land area, rounded to 2 decimals, e.g.
            ' 30000 ÷ 200 = 150. It is written only when both values are positive, otherwise as 18
            ' zeros. AndAlso stops before comparing a null terreno.
            If linha_iptu("valor_venal_territorial") > 0 AndAlso Not Information.IsDBNull(linha_iptu("terreno")) AndAlso linha_iptu("terreno") > 0 Then
                dadosiptu += Mid(Replace(CStr(System.Math.Round((linha_iptu("valor_venal_territorial") / linha_iptu("terreno")), 2)), ",", "").ToString.PadLeft(18, "0"), 1, 18)
            Else
                dadosiptu += "000000000000000000"
            End If
        Else
            dadosiptu += "000000000000000000"
        End If

        'Valor M² Predial
        If Not Information.IsDBNull(linha_iptu("valor_venal_predial")) Then
            If Not Information.IsDBNull(linha_iptu("edificacao")) Then
                ' Building value per m² is computed the same way. Both columns were already
                ' checked for null, so both comparisons can run.
                If linha_iptu("valor_venal_predial") > 0 And linha_iptu("edificacao") > 0 Then
                    dadosiptu += Mid(Replace(CStr(System.Math.Round((linha_iptu("valor_venal_predial") / linha_iptu("edificacao")), 2)), ",", "").ToString.PadLeft(18, "0"), 1, 18)
                Else
                    dadosiptu += "000000000000000000"
                End If
            Else
                dadosiptu += "000000000000000000"
            End If
        Else
            dadosiptu += "000000000000000000"
        End If

        '############## BUSCA INFORMAÇÕES DAS ALIQUOTAS DO IPTU ###########################################################################################
        vetor = BuscaAliquota(exercicio)

        ' Rate from BuscaAliquota: the building rate (item 1) when the building value is positive,
        ' otherwise the land rate (item 0). The rate loses its comma, is zero-padded on the left,
        ' and keeps only its first two characters: 1 gives '01' and 2,5 gives '25'.
        If Not Information.IsDBNull(linha_iptu("valor_venal_predial")) Then
            If linha_iptu("valor_venal_predial") > 0 Then
                dadosiptu += Mid(Replace(CStr(vetor(1)), ",", "").ToString.PadLeft(2, "0"), 1, 2)
            Else
                dadosiptu += Mid(Replace(CStr(vetor(0)), ",", "").ToString.PadLeft(2, "0"), 1, 2)
            End If
        Else
            dadosiptu += Mid(Replace(CStr(vetor(0)), ",", "").ToString.PadLeft(2, "0"), 1, 2)
        End If

        'Valor do Terreno 
        If Not Information.IsDBNull(linha_iptu("valor_venal_territorial")) Then
            ' Territorial venal value as 18 digits, comma removed.
            dadosiptu += Mid(Replace(CStr(linha_iptu("valor_venal_territorial")), ",", "").ToString.PadLeft(18, "0"), 1, 18)
        Else
            dadosiptu += "000000000000000000"
        End If

        'Valor da Estrutura
        If Not Information.IsDBNull(linha_iptu("valor_venal_predial")) Then
            dadosiptu += Mid(Replace(CStr(linha_iptu("valor_venal_predial")), ",", "").ToString.PadLeft(18, "0"), 1, 18)
        Else
            dadosiptu += "000000000000000000"
        End If

        'Valor Venal Total do Imovel 
        If Not Information.IsDBNull(linha_iptu("valor_venal_predial")) Then
            ' The total venal value sums the territorial and building values when both exist,
            ' otherwise uses whichever one is present, or zeros.
            If Not Information.IsDBNull(linha_iptu("valor_venal_territorial")) Then
                dadosiptu += Mid(Replace(CStr(linha_iptu("valor_venal_territorial") + linha_iptu("valor_venal_predial")), ",", "").ToString.PadLeft(18, "0"), 1, 18)
            Else
                dadosiptu += Mid(Replace(CStr(linha_iptu("valor_venal_predial")), ",", "").ToString.PadLeft(18, "0"), 1, 18)
            End If
        Else
            If Not Information.IsDBNull(linha_iptu("valor_venal_territorial")) Then
                dadosiptu += Mid(Replace(CStr(linha_iptu("valor_venal_territorial")), ",", "").ToString.PadLeft(18, "0"), 1, 18)
            Else
                dadosiptu += "000000000000000000"
            End If
        End If

        'VALOR TOTAL COBRADO
        dadosiptu += Mid(Replace(CStr(ValorTotalIptu(exercicio, cadastro)), ",", "").ToString.PadLeft(18, "0"), 1, 18)

        'FAIXA DE ÁREA POR EDIFICAÇÃO
        'Página 16 do Manual das Regras Febraban 101 Versão 1.3 25/09/201
        dadosiptu += "0000000000000"

        dadosiptu += sequencial.ToString.PadLeft(6, "0")
        ' The discount flag is 'S' when desconto_iptu is above 0, or when desconto_tsu is non-null
        ' and above 0. A null desconto_iptu gives 'N' without desconto_tsu being checked.
        If Not Information.IsDBNull(linha_iptu("desconto_iptu")) Then
            If linha_iptu("desconto_iptu") > 0 OrElse (Not Information.IsDBNull(linha_iptu("desconto_tsu")) AndAlso linha_iptu("desconto_tsu") > 0) Then
                dadosiptu += "S"
            Else
                dadosiptu += "N"
            End If
        Else
            dadosiptu += "N"
        End If


        ' codigo_setor is written again here, this time left-aligned in 30 characters instead of
        ' zero-padded to 3.
        If Not Information.IsDBNull(linha_iptu("codigo_setor")) Then
            dadosiptu += Mid(linha_iptu("codigo_setor").ToString.PadRight(30, " "), 1, 30)
        Else
            dadosiptu += Space(30)
        End If
        If Not Information.IsDBNull(linha_iptu("testada_imovel")) Then
            dadosiptu += Mid(Replace(CStr(linha_iptu("testada_imovel")), ",", "").ToString.PadLeft(18, "0"), 1, 18)
        Else
            dadosiptu += "000000000000000000"
        End If

        If Not Information.IsDBNull(linha_iptu("inscricao")) Then
            ' The inscription text is left-aligned and cut to 30 characters.
            dadosiptu += Mid(linha_iptu("inscricao").ToString.PadRight(30, " "), 1, 30)
        Else
            dadosiptu += Space(30)
        End If

        If Not Information.IsDBNull(linha_iptu("edificacao_unidade")) Then
            dadosiptu += Mid(Replace(CStr(linha_iptu("edificacao_unidade")), ",", "").ToString.PadLeft(18, "0"), 1, 18)
        Else
            dadosiptu += "000000000000000000"
        End If

        ' Reserved blanks of 8, 30, 30 and 80 characters. DadosIssTlf fills these same positions
        ' with opening date, municipal inscription, document and activity.
        dadosiptu += Space(8) 'Espaço reservado
        dadosiptu += Space(30) 'Espaço reservado
        dadosiptu += Space(30) 'Espaço reservado
        dadosiptu += Space(80) 'Espaço reservado

        '######################################################## BUSCA O DÉBITO DAS TAXAS ####################################################################################

        dadosiptu = dadosiptu & TaxasIptu(exercicio, cadastro)

        ' The closing 'B' belongs to the body. In the finished B line it sits at position 1274,
        ' followed by the debt flag, the CPF/CNPJ and, for system 2, the city block.
        dadosiptu += "B" ' Tipo Registro

        Return dadosiptu

    End Function
    ''' <summary>
    ''' Returns a 200-character block: city name, state abbreviation, neighbourhood and CEP of the
    ''' tb_cadastro_iptu row, each padded or cut to 50. These come from the property columns, not
    ''' the delivery ones. The LEFT JOINs keep the cadastro row when its city or state id has no
    ''' match; those fields then come back null and become spaces. Rows(0) raises when no row exists
    ''' for the exercise and cadastro.
    ''' </summary>
    Function DadosIptuCidade(ByVal exercicio As Integer, ByVal cadastro As Double)

        Dim endereco As String = ""
        Dim dadosiptu As String = ""
        Dim vetor = New ArrayList
        Dim sequencial As Double = 1 'WkSequencia
        Dim itens_iptu As New DataSet
        Dim iptu As New SqlDataAdapter("Select dbo.tb_cadastro_iptu.cadastro, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla, dbo.tb_cadastro_iptu.cep, dbo.tb_cadastro_iptu.bairro from tb_cadastro_iptu LEFT JOIN dbo.tb_cidades ON dbo.tb_cadastro_iptu.cidade = dbo.tb_cidades.CidadeID LEFT JOIN dbo.tb_estados ON dbo.tb_cadastro_iptu.uf = dbo.tb_estados.EstadoID where exercicio = @exercicio and cadastro = @cadastro", conn)
        iptu.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        iptu.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        iptu.Fill(itens_iptu)

        Dim linha_iptu As DataRow = itens_iptu.Tables(0).Rows(0)

        'REGISTRO DE HEADER DO SERVIÇO'------------------------------------
        endereco = ""


        'Nome da cidade
        If Not Information.IsDBNull(linha_iptu("CidNome")) Then
            dadosiptu += Mid(linha_iptu("CidNome").ToString.PadRight(50, " "), 1, 50)
        Else
            dadosiptu += Space(50)
        End If

        'Estado da cidade
        If Not Information.IsDBNull(linha_iptu("EstadoSigla")) Then
            dadosiptu += Mid(linha_iptu("EstadoSigla").ToString.PadRight(50, " "), 1, 50)
        Else
            dadosiptu += Space(50)
        End If

        If Not Information.IsDBNull(linha_iptu("bairro")) Then
            dadosiptu += Mid(linha_iptu("bairro").ToString.PadRight(50, " "), 1, 50)
        Else
            dadosiptu += Space(50)
        End If

        If Not Information.IsDBNull(linha_iptu("cep")) Then
            dadosiptu += Mid(linha_iptu("cep").ToString.PadRight(50, " "), 1, 50)
        Else
            dadosiptu += Space(50)
        End If

        dadosiptu = dadosiptu

        Return dadosiptu

    End Function
    ''' <summary>
    ''' Builds the 1267-character body for systems 3 and 4 from the tb_cadastro_fiscal row, which is
    ''' read by cadastro alone, without the exercise. Field widths match DadosIptu, so both bodies
    ''' line up position by position. Property fields with no source here are filled with zeros:
    ''' land area, sector, block, per-m² values, rate and venal values. The total charged and the
    ''' fee slots are taken for the given system. Rows(0) raises when the cadastro has no fiscal
    ''' row.
    ''' </summary>
    Function DadosIssTlf(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal sistema As Integer)

        Dim endereco As String = ""
        Dim dadosissTll As String = ""
        Dim vetor = New ArrayList
        Dim sequencial As Double = 1 'WkSequencia
        Dim itens_Cadiss As New DataSet
            Dim cadiss As New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            cadiss.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cadiss.Fill(itens_Cadiss)

            Dim linha_Cadiss As DataRow = itens_Cadiss.Tables(0).Rows(0)

        endereco = ""

        'Número da linha (REGISTRO DE HEADER DO SERVIÇO)--------------------
        dadosissTll = Mid(linha_Cadiss("cadastro").ToString.PadLeft(15, "0"), 1, 15)

        'Espaço reservado
        dadosissTll += Space(8)

        'Espaço reservado
        dadosissTll += Space(20)

        'CONTRIBUINTE
        If Not Information.IsDBNull(linha_Cadiss("contribuinte")) Then
            dadosissTll += Mid(BuscaContribuinte(linha_Cadiss("contribuinte")).ToString.PadRight(50, " "), 1, 50)
        Else
            dadosissTll += Space(50)
        End If

        'RAZÃO SOCIAL
        If Not Information.IsDBNull(linha_Cadiss("razaosocial")) Then
            dadosissTll += Mid(linha_Cadiss("razaosocial").ToString.PadRight(50, " "), 1, 50)
        Else
            dadosissTll += Space(50)
        End If

        'IMOVEL
        If Not Information.IsDBNull(linha_Cadiss("nomefantasia")) Then
            ' Line breaks are removed from the trade name before padding, because a CRLF inside it
            ' would split the record across two lines of the file.
            dadosissTll += Mid(linha_Cadiss("nomefantasia").Replace(vbCrLf, "").ToString.PadRight(50, " "), 1, 50)
        Else
            dadosissTll += Space(50)
        End If


        'ENDEREÇO DE ENTREGA
        If Not Information.IsDBNull(linha_Cadiss("endereco_entrega")) Then
            endereco = linha_Cadiss("endereco_entrega")

            If Not Information.IsDBNull(linha_Cadiss("numero_entrega")) Then
                endereco = endereco & ", N.º " & linha_Cadiss("numero_entrega")
            End If

            dadosissTll += Mid(endereco.PadRight(60, " "), 1, 60)
        Else
            dadosissTll += Space(60)
        End If

        endereco = ""

        'Complemento do endereço de entrega
        If Not Information.IsDBNull(linha_Cadiss("complemento_entrega")) Then
            dadosissTll += Mid(linha_Cadiss("complemento_entrega").ToString.PadRight(30, " "), 1, 30)
        Else
            dadosissTll += Space(30)
        End If

        'Bairro do endereço de entrega
        If Not Information.IsDBNull(linha_Cadiss("bairro_entrega")) Then
            dadosissTll += Mid(linha_Cadiss("bairro_entrega").ToString.PadRight(50, " "), 1, 50)
        Else
            dadosissTll += Space(50)
        End If

        'Nome da cidade do endereço de entrega
        If Not Information.IsDBNull(linha_Cadiss("cidade_entrega")) Then
            dadosissTll += Mid(BuscaCidade(linha_Cadiss("cidade_entrega")).ToString.PadRight(30, " "), 1, 30)
        Else
            dadosissTll += Space(30)
        End If

        'Código do estado do endereço de entrega
        If Not Information.IsDBNull(linha_Cadiss("uf_entrega")) Then
            dadosissTll += Mid(BuscaEstado(linha_Cadiss("uf_entrega")).ToString.PadRight(2, " "), 1, 2)
        Else
            dadosissTll += Space(2)
        End If

        If Not Information.IsDBNull(linha_Cadiss("cep_entrega")) Then
            dadosissTll += Mid(linha_Cadiss("cep_entrega").ToString.PadRight(9, " "), 1, 9)
        Else
            dadosissTll += Space(9)
        End If

        'IMOVEL
        If Not Information.IsDBNull(linha_Cadiss("logradouro")) Then
            ' The street name is resolved from its code and joined with ', N.º ' and the number
            ' when present, then cut to 60.
            endereco = BuscaLogradouro(linha_Cadiss("logradouro"))

            If Not Information.IsDBNull(linha_Cadiss("numero")) Then
                endereco = endereco & ", N.º " & linha_Cadiss("numero")
            End If

            dadosissTll += Mid(endereco.PadRight(60, " "), 1, 60)
        Else
            dadosissTll += Space(60)
        End If

        'Complemento
        If Not Information.IsDBNull(linha_Cadiss("complemento")) Then
            dadosissTll += Mid(linha_Cadiss("complemento").ToString.PadRight(30, " "), 1, 30)
        Else
            dadosissTll += Space(30)
        End If

        'Bairro
        If Not Information.IsDBNull(linha_Cadiss("bairro")) Then
            dadosissTll += Mid(linha_Cadiss("bairro").ToString.PadRight(50, " "), 1, 50)
        Else
            dadosissTll += Space(50)
        End If

        'IMÓVEL
        dadosissTll += "000000000000000000"

        'Área do prédio
        If Not Information.IsDBNull(linha_Cadiss("AREA_PREDIO")) Then
            ' The building area fills the slot where DadosIptu writes the edification area; the
            ' land-area slot before it stays at zeros.
            dadosissTll += Mid(Replace(CStr(linha_Cadiss("AREA_PREDIO")), ",", "").ToString.PadLeft(18, "0"), 1, 18)
        Else
            dadosissTll += "000000000000000000"
        End If

        'SETOR
        dadosissTll += "000"

        'QUADRA
        dadosissTll += "000"

        'Valor M² Territorial
        dadosissTll += "000000000000000000"

        'Valor M² Predial
        dadosissTll += "000000000000000000"

        'Alíquota
        dadosissTll += "00"

        'Valor do Terreno
        dadosissTll += "000000000000000000"

        'Valor da Estrutura
        dadosissTll += "000000000000000000"

        'Valor Venal Total
        dadosissTll += "000000000000000000"

        'VALOR TOTAL COBRADO
        dadosissTll += Mid(Replace(CStr(ValorTotalIssTll(exercicio, sistema, cadastro)), ",", "").ToString.PadLeft(18, "0"), 1, 18)

        'FAIXA DE ÁREA POR EDIFICAÇÃO
        'Página 16 do Manual das Regras Febraban 101 Versão 1.3 25/09/2017
        dadosissTll += "0000000000000"

        'Sequencial
        dadosissTll += sequencial.ToString.PadLeft(6, "0")

        'Indicador de impressão do desconto
        dadosissTll += "N"

        'Espaço Reservado
        dadosissTll += Space(30)

        'Valor Unitário M²
        dadosissTll += "000000000000000000"

        'ITBI
        dadosissTll += Space(30)

        'Área do prédio 
        If Not Information.IsDBNull(linha_Cadiss("area_predio")) Then
            ' The building area appears a second time here, in the slot DadosIptu uses for
            ' edificacao_unidade.
            dadosissTll += Mid(Replace(CStr(linha_Cadiss("area_predio")), ",", "").ToString.PadLeft(18, "0"), 1, 18)
        Else
            dadosissTll += "000000000000000000"
        End If

        'Data de abertura da CNPJ
        If Not Information.IsDBNull(linha_Cadiss("data_abertura")) Then
            ' The opening date is written as ddMMyyyy, 8 characters regardless of culture, in
            ' positions that are blank in the DadosIptu layout. A null date leaves them blank.
            Dim data_abert As Date = linha_Cadiss("data_abertura")
            dadosissTll += data_abert.ToString("ddMMyyyy")
        Else
            dadosissTll += Space(8)
        End If

        'Inscrição municipal
        If Not Information.IsDBNull(linha_Cadiss("inscr_municipal")) Then
            dadosissTll += Mid(linha_Cadiss("inscr_municipal").ToString.PadRight(30, " "), 1, 30)
        Else
            dadosissTll += Space(30)
        End If

        'CPF/CNPJ
        If Not Information.IsDBNull(linha_Cadiss("cpfcnpj")) Then
            ' The document number from the fiscal row is left-aligned in 30 characters; this is
            ' separate from the 14-character CPF/CNPJ that GerarArquivo appends.
            dadosissTll += Mid(linha_Cadiss("cpfcnpj").ToString.PadRight(30, " "), 1, 30)
        Else
            dadosissTll += Space(30)
        End If

        'Atividade Principal
        If Not Information.IsDBNull(linha_Cadiss("atividade_principal")) Then
            ' Main activity text, padded or cut to 80 characters.
            dadosissTll += Mid(linha_Cadiss("atividade_principal").ToString.PadRight(80, " "), 1, 80)
        Else
            dadosissTll += Space(80)
        End If

        '######################################################## BUSCA O DÉBITO DAS TAXAS ####################################################################################

        dadosissTll = dadosissTll & TaxasIssTll(exercicio, cadastro, sistema)

        dadosissTll += "B" ' Tipo Registro

        Return dadosissTll

    End Function
    ''' <summary>
    ''' Builds the 336-character fee block: seven slots, each a 30-character label
    ''' 'tributo-descricao' and an 18-digit value. Non-excluded fee rows for the cadastro and
    ''' exercise are read in tributo order. Only rows with a positive valor fill slots, in arrival
    ''' order; an eighth or later fee is dropped, and unused slots are spaces plus 18 zeros.
    ''' Example: tributo 3, descricao 'TAXA', valor 85,40 as the first positive fee gives '3-TAXA'
    ''' padded to 30, then 000000000000008540 in a comma-decimal culture.
    ''' </summary>
    Function TaxasIptu(ByVal exercicio As Integer, ByVal cadastro As Double)

        Dim retorno As String = ""

        Dim tpt1 As String = ""
        Dim tpt2 As String = ""
        Dim tpt3 As String = ""
        Dim tpt4 As String = ""
        Dim tpt5 As String = ""
        Dim tpt6 As String = ""
        Dim tpt7 As String = ""

        Dim val1 As Decimal = 0
        Dim val2 As Decimal = 0
        Dim val3 As Decimal = 0
        Dim val4 As Decimal = 0
        Dim val5 As Decimal = 0
        Dim val6 As Decimal = 0
        Dim val7 As Decimal = 0

        '######################################################## BUSCA O DÉBITO DAS TAXAS ####################################################################################
        Dim dstaxa As New DataSet
        Dim datax As New SqlDataAdapter("SELECT dbo.tb_calculo_iptu.tributo,dbo.tb_tributos.descricao,dbo.tb_calculo_iptu.valor FROM dbo.tb_calculo_iptu INNER JOIN dbo.tb_tributos ON dbo.tb_calculo_iptu.exercicio = dbo.tb_tributos.exercicio AND dbo.tb_calculo_iptu.tributo = dbo.tb_tributos.tributo where dbo.tb_tributos.sistema=2 and dbo.tb_calculo_iptu.exercicio=@exercicio and dbo.tb_calculo_iptu.cadastro = @cadastro and dbo.tb_calculo_iptu.data_exclusao is null order by tributo", conn)
        datax.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        datax.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

        datax.Fill(dstaxa)


        For Each rowCtaCor As DataRow In dstaxa.Tables(0).Rows

            ' A slot counts as free while its label is empty. A filled label always contains '-',
            ' so each positive fee takes the next free slot. Zero and negative fees never take
            ' one.
            If rowCtaCor("valor") > 0 Then
                'Taxa1 =  Tributo
                If tpt1 = "" Then
                    tpt1 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                    val1 = rowCtaCor("valor")
                Else
                    'Taxa2 =  Tributo
                    If tpt2 = "" Then
                        tpt2 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                        val2 = rowCtaCor("valor")
                    Else
                        'Taxa3 =  Tributo
                        If tpt3 = "" Then
                            tpt3 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                            val3 = rowCtaCor("valor")
                        Else
                            'Taxa4 =  Tributo
                            If tpt4 = "" Then
                                tpt4 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                                val4 = rowCtaCor("valor")
                            Else
                                'Taxa5 =  Tributo
                                If tpt5 = "" Then
                                    tpt5 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                                    val5 = rowCtaCor("valor")
                                Else
                                    'Taxa6 =  Tributo
                                    If tpt6 = "" Then
                                        tpt6 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                                        val6 = rowCtaCor("valor")
                                    Else
                                        'Taxa7 =  Tributo
                                        If tpt7 = "" Then
                                            tpt7 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                                            val7 = rowCtaCor("valor")
                                        End If

                                    End If

                                End If
                            End If

                        End If
                    End If

                End If


            End If

        Next


        ' Labels are left-aligned in 30 and cut. Values are right-aligned in 18 and, if longer,
        ' cut from the right.
        retorno += Mid(tpt1.ToString.PadRight(30, " "), 1, 30)


        ' CStr uses the current culture. Dropping the comma leaves the decimals in the digits, at
        ' the scale the value carries.
        retorno += Mid(Replace(CStr(val1), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt2.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val2), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt3.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val3), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt4.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val4), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt5.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val5), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt6.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val6), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt7.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val7), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        Return retorno
    End Function
    ''' <summary>
    ''' Same seven-slot, 336-character layout as TaxasIptu, drawn from tb_calculo_isstx. The join to
    ''' tb_tributos matches on exercise, tributo and system, so only fees of the given system are
    ''' listed.
    ''' </summary>
    Function TaxasIssTll(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal sistema As Integer)

        Dim retorno As String = ""

        Dim tpt1 As String = ""
        Dim tpt2 As String = ""
        Dim tpt3 As String = ""
        Dim tpt4 As String = ""
        Dim tpt5 As String = ""
        Dim tpt6 As String = ""
        Dim tpt7 As String = ""

        Dim val1 As Decimal = 0
        Dim val2 As Decimal = 0
        Dim val3 As Decimal = 0
        Dim val4 As Decimal = 0
        Dim val5 As Decimal = 0
        Dim val6 As Decimal = 0
        Dim val7 As Decimal = 0

        '######################################################## BUSCA O DÉBITO DAS TAXAS ####################################################################################
        Dim dstaxa As New DataSet
        Dim datax As New SqlDataAdapter("SELECT dbo.tb_calculo_isstx.tributo,dbo.tb_tributos.descricao,dbo.tb_calculo_isstx.valor FROM dbo.tb_calculo_isstx INNER JOIN dbo.tb_tributos ON dbo.tb_calculo_isstx.exercicio = dbo.tb_tributos.exercicio AND dbo.tb_calculo_isstx.tributo = dbo.tb_tributos.tributo and dbo.tb_calculo_isstx.sistema = dbo.tb_tributos.sistema where dbo.tb_tributos.sistema=@sistema and dbo.tb_calculo_isstx.exercicio=@exercicio and dbo.tb_calculo_isstx.cadastro = @cadastro and dbo.tb_calculo_isstx.data_exclusao is null order by tributo", conn)
        datax.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        datax.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        datax.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

        datax.Fill(dstaxa)


        For Each rowCtaCor As DataRow In dstaxa.Tables(0).Rows

            If rowCtaCor("valor") > 0 Then
                'Taxa1 =  Tributo
                If tpt1 = "" Then
                    tpt1 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                    val1 = rowCtaCor("valor")
                Else
                    'Taxa2 =  Tributo
                    If tpt2 = "" Then
                        tpt2 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                        val2 = rowCtaCor("valor")
                    Else
                        'Taxa3 =  Tributo
                        If tpt3 = "" Then
                            tpt3 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                            val3 = rowCtaCor("valor")
                        Else
                            'Taxa4 =  Tributo
                            If tpt4 = "" Then
                                tpt4 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                                val4 = rowCtaCor("valor")
                            Else
                                'Taxa5 =  Tributo
                                If tpt5 = "" Then
                                    tpt5 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                                    val5 = rowCtaCor("valor")
                                Else
                                    'Taxa6 =  Tributo
                                    If tpt6 = "" Then
                                        tpt6 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                                        val6 = rowCtaCor("valor")
                                    Else
                                        'Taxa7 =  Tributo
                                        If tpt7 = "" Then
                                            tpt7 = rowCtaCor("tributo") & "-" & rowCtaCor("descricao")
                                            val7 = rowCtaCor("valor")
                                        End If

                                    End If

                                End If
                            End If

                        End If
                    End If

                End If


            End If

        Next


        retorno += Mid(tpt1.ToString.PadRight(30, " "), 1, 30)


        retorno += Mid(Replace(CStr(val1), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt2.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val2), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt3.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val3), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt4.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val4), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt5.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val5), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt6.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val6), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        retorno += Mid(tpt7.ToString.PadRight(30, " "), 1, 30)

        retorno += Mid(Replace(CStr(val7), ",", "").ToString.PadLeft(18, "0"), 1, 18)


        Return retorno
    End Function
    ''' <summary>
    ''' Sums all non-excluded tb_calculo_iptu values for the cadastro and exercise, including zero
    ''' and negative ones that the fee slots leave out. When no row matches, SUM yields NULL and the
    ''' Decimal assignment raises. The Catch then returns the string '0', which DadosIptu writes as
    ''' 18 zeros.
    ''' </summary>
    Function ValorTotalIptu(ByVal exercicio As Integer, ByVal cadastro As Double)

        Dim concmd As New SqlCommand("", conn)
        Dim vlr As Decimal = 0
        Try
            concmd.CommandText = "Select sum(valor) from tb_calculo_iptu where exercicio = @exercicio and cadastro = @cadastro and data_exclusao is null"
            concmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            concmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            concmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            vlr = concmd.ExecuteScalar
            conn.Close()

            Return vlr
        Catch ex As Exception
            Return "0"
        End Try


    End Function
    ''' <summary>
    ''' Looks up the stored codepix for one installment, matching all nine keys exactly. When there
    ''' is no row, ExecuteScalar gives Nothing, which is turned into ''. Any exception also returns
    ''' ''. GerarArquivo treats '' as not found and falls back to tb_retorno_remessa.
    ''' </summary>
    Function BuscaUrlPix(ByVal banco As String, ByVal nossonumero As Double, ByVal vencimento As Date, ByVal valor As Decimal, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer)

        Dim concmd As New SqlCommand("", conn)
        ' Starts as '0', the Integer 0 converted to text, but on the success path it is replaced
        ' by the query result before being returned.
        Dim valorRet As String = 0
        Try

            concmd.CommandText = "Select codepix from tb_pix_controle where banco=@banco and nossonumero=@nossonumero and vencimento=@vencimento and valor=@valor and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela"

            concmd.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
            concmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            concmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            concmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            concmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            concmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            concmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            concmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            concmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela

            concmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            valorRet = concmd.ExecuteScalar
            conn.Close()
            ' In VB, comparing a string with Nothing is also true for an empty string, so an empty
            ' codepix and no row end up the same.
            If valorRet = Nothing Then
                valorRet = ""
            End If
            Return valorRet
        Catch ex As Exception
            Return ""
        End Try


    End Function
    ''' <summary>
    ''' System-specific total for DadosIssTlf. It filters tb_calculo_isstx by system as well, and
    ''' shares ValorTotalIptu's behaviour of returning '0' when nothing matches or on error.
    ''' </summary>
    Function ValorTotalIssTll(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal cadastro As Double)

        Dim concmd As New SqlCommand("", conn)
        Dim vlr As Decimal = 0
        Try
            concmd.CommandText = "Select sum(valor) from tb_calculo_isstx where exercicio = @exercicio and cadastro = @cadastro and sistema = @sistema and data_exclusao is null"
            concmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            concmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            concmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            concmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            vlr = concmd.ExecuteScalar
            conn.Close()

            Return vlr
        Catch ex As Exception
            Return "0"
        End Try


    End Function

    ''' <summary>
    ''' Returns the active street name, or "" when there is no active row or on error.
    ''' </summary>
    Function BuscaLogradouro(ByVal codigo As Integer)
        Dim concmd As New SqlCommand("", conn)
        Dim vlr As String = ""
        Try
            ' Only rows without dt_exclusao count. When no row matches, ExecuteScalar gives
            ' Nothing, which the If below turns into ''.
            concmd.CommandText = "Select nome from tb_logradouro where dt_exclusao is null and codigo = @codigo"
            concmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            concmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            vlr = concmd.ExecuteScalar
            conn.Close()


            Return If(vlr, "")
        Catch ex As Exception
            Return ""
        End Try


    End Function
    ''' <summary>
    ''' Returns land rate (0) and building rate (1). WkCodFirma 16 reads tributo 13 and any other
    ''' reads tributo 1. WkCodFirma 113 reads the tipo 1 'edificacao' item instead. Null columns
    ''' stay 0. On a failure both rates are 0.
    ''' </summary>
    Function BuscaAliquota(ByVal exercicio As Integer)
        Try

            'FUNÇÃO PARA BUSCAR A ALIQUOTA DO IPTU
            Dim wkVlrTerritorial As Integer = 0
            ' Picks which tributo holds the rates for this installation; the choice is keyed on
            ' the global WkCodFirma.
            If WkCodFirma = 16 Then
                wkVlrTerritorial = 13
            Else
                wkVlrTerritorial = 1
            End If

            Dim vetor = New ArrayList

            Dim VlrPredial As Decimal = 0
            Dim ValorTerreno As Decimal = 0
            Dim dsaliquota As New DataSet

            Dim strsql As String = ""
            ' For WkCodFirma 113 the query has no @tributo, so that parameter is added only in the
            ' other case.
            If Not WkCodFirma = 113 Then
                strsql = "Select valor,valor_predial from tb_itens_iptu where exercicio = @exercicio and tributo=@tributo"
            Else
                strsql = "Select valor,valor_predial from tb_itens_iptu where exercicio = @exercicio and tipo=1 and item='edificacao'"
            End If

            Dim daliquota As New SqlDataAdapter(strsql, conn)

            daliquota.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            If Not WkCodFirma = 113 Then
                daliquota.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = wkVlrTerritorial

            End If

            daliquota.Fill(dsaliquota)
            ' Only the first matching row is used. With no row, Rows(0) raises and the Catch
            ' returns {0, 0}, so DadosIptu writes '00' as the rate.
            Dim drow_itens_iptu As DataRow = dsaliquota.Tables(0).Rows(0)
            If Not Information.IsDBNull(drow_itens_iptu("valor")) Then
                ' The values pass through ToString before landing in a Decimal, so they are parsed
                ' with the current culture.
                ValorTerreno = drow_itens_iptu("valor").ToString
            End If
            '##################################################################################################
            If Not Information.IsDBNull(drow_itens_iptu("valor_predial")) Then
                VlrPredial = drow_itens_iptu("valor_predial").ToString
            End If
            '##################################################################################################


            vetor.Add(ValorTerreno)
            vetor.Add(VlrPredial)

            Return vetor
        Catch ex As Exception
            Return New ArrayList(New Decimal() {0D, 0D})


        End Try
    End Function
    ''' <summary>
    ''' Returns the trimmed CNPJ when it is non-blank, otherwise the trimmed CPF, otherwise ''.
    ''' There is no Try here: a taxpayer code with no tb_contribuinte row makes Rows(0) raise to the
    ''' caller.
    ''' </summary>
    Function BuscaCpfCnpjPagagor(ByVal codigo As Double)

        Dim cpfcnpj As String = ""

        Dim dscontri As New DataSet
        Dim dacontri As New SqlDataAdapter("Select cpf,cnpj from tb_contribuinte where codigo = @codigo", conn)

        dacontri.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo

        dacontri.Fill(dscontri)

        Dim rowcontri As DataRow = dscontri.Tables(0).Rows(0)

        If Not Information.IsDBNull(rowcontri("cpf")) Then
            cpfcnpj = Trim(rowcontri("cpf").ToString)
        End If

        If Not Information.IsDBNull(rowcontri("cnpj")) Then
            ' A blank CNPJ does not override a CPF read just above; only a non-blank CNPJ replaces
            ' it.
            If Not Trim(CStr(rowcontri("cnpj"))) = "" Then
                cpfcnpj = Trim(rowcontri("cnpj").ToString)
            End If
        End If

        Return cpfcnpj

    End Function
    ''' <summary>
    ''' City name for a tb_cidades id. Returns '' when the name is null, when the id is unknown
    ''' (Rows(0) raises and is caught) or when the query fails.
    ''' </summary>
    Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim CidNome As String = ""
            Dim CidResult As New DataSet
            Dim concid As New SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)

            concid.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

            concid.Fill(CidResult)

            Dim rowCid As DataRow = CidResult.Tables(0).Rows(0)

            If Not Information.IsDBNull(rowCid("cidnome")) Then
                CidNome = rowCid("cidnome").ToString
            End If

            Return CidNome
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' State abbreviation for a tb_estados id. As with BuscaCidade, a null value, an unknown id or
    ''' a failure gives ''.
    ''' </summary>
    Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim EstadoSigla As String = ""
            Dim etResult As New DataSet
            Dim conetdo As New SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)

            conetdo.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

            conetdo.Fill(etResult)

            Dim etCid As DataRow = etResult.Tables(0).Rows(0)

            If Not Information.IsDBNull(etCid("estadosigla")) Then
                EstadoSigla = etCid("estadosigla").ToString
            End If

            Return EstadoSigla
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Taxpayer name from tb_contribuinte. The code arrives as a Double and is sent as an Int
    ''' parameter. Any failure, including no row, returns ''.
    ''' </summary>
    Function BuscaContribuinte(ByVal Contribuinte As Double)
        Try
            Dim nomecontri As String = ""
            Dim ctbResult As New DataSet
            Dim conctb As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)

            conctb.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte

            conctb.Fill(ctbResult)

            Dim ctnCid As DataRow = ctbResult.Tables(0).Rows(0)

            If Not Information.IsDBNull(ctnCid("nome")) Then
                nomecontri = ctnCid("nome").ToString
            End If

            Return nomecontri
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Single-payment discount percentage from the first tb_vencimento row of the exercise and
    ''' system. Returns 0 when the value is null, the row is missing or the query fails.
    ''' GerarArquivo applies it as a percentage of the installment value.
    ''' </summary>
    Function BuscaDesconto(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim retorno As Decimal = 0
        Try
            Dim dsdesconto As New DataSet
            Dim dadesconto As New SqlDataAdapter("Select desconto_unica from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)

            dadesconto.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dadesconto.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema


            dadesconto.Fill(dsdesconto)
            '##################################################################################################
            Dim dadesc As DataRow = dsdesconto.Tables(0).Rows(0)
            If Not Information.IsDBNull(dadesc("desconto_unica")) Then
                retorno = dadesc("desconto_unica")
            End If
            Return retorno

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Fixed expense amount from the same tb_vencimento row. GerarArquivo keeps it out of the
    ''' discount base and adds it back afterwards. Returns 0 when the value is null, the row is
    ''' missing or the query fails.
    ''' </summary>
    Function BuscaExpedienteFinanceiro(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim retorno As Decimal = 0
        Try
            Dim dsVlrExpediente As New DataSet
            Dim daVlrExpediente As New SqlDataAdapter("Select vlr_expediente_finan from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)

            daVlrExpediente.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            daVlrExpediente.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema


            daVlrExpediente.Fill(dsVlrExpediente)
            '##################################################################################################
            Dim drVlrExpediente As DataRow = dsVlrExpediente.Tables(0).Rows(0)
            If Not Information.IsDBNull(drVlrExpediente("vlr_expediente_finan")) Then
                retorno = drVlrExpediente("vlr_expediente_finan")
            End If
            Return retorno

        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
