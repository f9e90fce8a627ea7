' Imports one bank return file into the database. It loads the chosen collection type's bank code,
' layout type, agreement, branch, account and wallet, then reads the file's first line to pick a
' fixed-width layout and check the file against those settings. Each accepted branch writes a
' header record through GravaRegistroHeader, or GravaRegistroHeader_debito for direct-debit files,
' and keeps the id it returns. It then walks the lines with a StreamReader and passes each
' relevant detail line to GravaRegistroDetalhe, or GravaRegistroDetalhe_retorno, under that id.
' Fields are cut with 1-based Mid positions, and the connection conn, the firm code WkCodFirma,
' the flag wdebito and FrmImportaBaixas controls are shared along the way.
Imports Arrecadacao.CadSis
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.IO

Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient

Partial Public Class dbImportaBaixas

    ''' <summary>
    ''' Has no declared return type, so it returns Object, though every path returns the string
    ''' MsgErro. That string is the header id as text on success, an error message on a mismatch, or
    ''' an empty string when the file does not exist or the layout type matches no branch.
    ''' sobescrever is only forwarded to GravaRegistroHeader; the direct-debit path does not use it.
    ''' </summary>
    Public Function Importar(ByVal caminho As String, ByVal id_tipo_arrecadacao As Integer, ByVal sobescrever As String)
        'Function Importar 02/02/2016 21:34
        'Variaveis
        Dim Codigo As String = ""
        Dim MsgErro As String = ""
        ' Cleared on every call so that a flag left by an earlier direct-debit import does not
        ' carry over to a different kind of file.
        wdebito = ""
        Dim linha As System.IO.StreamReader
        Dim LinhaArquivo As String
        Dim id_Transmissao_DetailGridView As Integer = 0
        Dim CodHeader As String = ""
        Dim nosso_numero As String = ""
        Dim Banco As String = ""
        Dim registro As String = ""
        Dim convenio As String = ""
        Dim Cod_Registro As String = ""
        Dim infAdic As String = ""
        Dim id_Transmissao As Integer = 0
        Dim data As String = ""
        Dim data_cred As String = ""
        Dim data_baixa As String = ""
        Dim ValorArquivo As Decimal = 0
        Dim ValorMora As Decimal = 0.0
        Dim ValorTitulo As Decimal = 0.0
        Dim zoom As String = ""
        Dim NumeroTitulo As String = ""
        Dim datapg As String = ""
        Dim importado As Double = 0.0
        Dim tipoarquivo As String = ""
        Dim cedente As String = ""
        Dim agencia As String = ""
        Dim conta As String = ""
        Dim carteira As String = ""
        Dim CodigoDoBanco As String = ""


        'Faz a busca dos dados no cadastro do tipo de arrecadação
        Dim ds As New DataSet
        ' Joins the collection type to its bank row so the bank's code comes back as the column
        ' "banc". The rest of the method compares that code with 3-character slices of the file.
        Dim da As New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & id_tipo_arrecadacao & "", conn)
        da.Fill(ds)


        'Armazena as informacoes do tipo de arrecadação selecionado nas variáveis
        Dim Drow As DataRow = ds.Tables(0).Rows(0)
        ' Kept as text and compared with literals such as "001" and "033", so the stored code must
        ' keep its leading zeros to match them and the file slices.
        CodigoDoBanco = Drow("banc").ToString
        tipoarquivo = Drow("tipo").ToString
        cedente = Drow("convenio_cedente").ToString
        agencia = Drow("agencia").ToString
        conta = Drow("conta").ToString
        ' When the wallet is null, carteira stays empty, and the 240-position branch below then
        ' falls through to its final Else, which reads the agreement without validating it.
        If Not IsDBNull(Drow("carteira")) Then carteira = Drow("carteira").ToString
        ' With Option Strict off, the string code is compared numerically with 237. For this firm
        ' and bank pair, the configured layout type is replaced by the 400-position layout, which
        ' the branch further down matches exactly.
        If WkCodFirma = 62 And CodigoDoBanco = 237 Then tipoarquivo = "Cobranca 400 Posições"

        ' A missing file skips all reading and database work and returns the initial empty
        ' MsgErro.
        If System.IO.File.Exists(caminho) Then
            'define leitor do arquivo, o converte a partir da variavel aceita na funcao
            linha = New StreamReader(caminho)
            ' The Finally block closes the reader even when a branch returns early or a conversion
            ' throws. When the 17/19 branch reopens the file, it closes the second reader instead.
            Try

            'Le a primeira linha apenas
            LinhaArquivo = linha.ReadLine

            'Verifica se arquivo é debito
            If Mid(LinhaArquivo, 82, 17) = "DEBITO AUTOMATICO" Then

                'arquivo debito original

                wdebito = "S"
                ' Besides the shared wdebito flag, the import screen's text box is also marked, so
                ' the form reflects the detected file kind.
                FrmImportaBaixas.TxtDebitoAutomatico.Text = "S"

                'Faz a leitura da primeira linha do arquivo
                'Separa as informacoes de registro, movimento, banco e convenio
                nosso_numero = Mid(LinhaArquivo, 3, 20)
                ' In the debit header, positions 3-22, 23-42 and 43-45 hold the values passed to
                ' the header writer, and 46-65 holds the reference.
                registro = Mid(LinhaArquivo, 23, 20)
                Banco = Mid(LinhaArquivo, 43, 3)
                Dim WkValorArquivo As Decimal = 0
                Dim referencia As String = Mid(LinhaArquivo, 46, 20)
                Dim agencia_arquivo As String = Mid(LinhaArquivo, 74, 6)
                Dim digito As String = Mid(LinhaArquivo, 80, 2)
                ' An 8-character yyyyMMdd value at 66-73, rebuilt on the next line.
                Dim data_arquivo As String = Mid(LinhaArquivo, 66, 8)
                Dim idtransm_detail As Integer = 0
                ' Reorders the digits into dd/MM/yyyy. For example, "12345678" becomes
                ' "78/56/1234", which shows that characters 7-8 go first, then 5-6, then 1-4.
                data_arquivo = Mid(data_arquivo, 7, 2) & "/" & Mid(data_arquivo, 5, 2) & "/" & Mid(data_arquivo, 1, 4)


                ' Unlike the collection branch, there is no override from the ChValidar check box
                ' here, so the bank code must match.
                If Banco = CodigoDoBanco Then
                    'busca o id_transmissao e o convenio e salvq as informacoes no banco
                    id_Transmissao_DetailGridView = GravaRegistroHeader_debito(nosso_numero, registro, Banco, referencia, agencia_arquivo, digito, data_arquivo, caminho)

                    'verifica se a linha é valida
                    While LinhaArquivo <> Nothing

                        'Faz a leitura das proximas linhas até chegar na Ultima ou detectar que o arquivo esta corrompido ao nao encontrar a ultima linha correta
                        If Mid(LinhaArquivo, 1, 1) <> "A" And Mid(LinhaArquivo, 1, 1) <> "Z" Then

                            ' The loop starts on the header line already read. The A/Z test skips
                            ' that line and the trailer, so this counter numbers only the detail
                            ' lines, starting at 1 for the first one.
                            idtransm_detail = idtransm_detail + 1

                            Cod_Registro = Mid(LinhaArquivo, 1, 1)
                            ' Joins 13 integer digits and 2 decimals with a comma, and implicit
                            ' conversion turns the text into a Decimal. For example,
                            ' "000000001234567" becomes "0000000012345,67", which is 12345.67
                            ' under a comma-decimal culture. A blank 15-character field gives 0
                            ' instead.
                            If Trim(Mid(LinhaArquivo, 53, 15)) <> "" Then WkValorArquivo = Mid(LinhaArquivo, 53, 13) & "," & Mid(LinhaArquivo, 66, 2) Else WkValorArquivo = 0
                            ' Raw slices go to the detail writer unchanged. Only the amount is
                            ' passed already converted, as the last argument.
                            GravaRegistroDetalhe_retorno(id_Transmissao_DetailGridView, idtransm_detail, Cod_Registro, Mid(LinhaArquivo, 2, 25), Mid(LinhaArquivo, 27, 4), Mid(LinhaArquivo, 31, 14), Mid(LinhaArquivo, 45, 8), Mid(LinhaArquivo, 53, 15), Mid(LinhaArquivo, 68, 2), Mid(LinhaArquivo, 70, 60), Mid(LinhaArquivo, 150, 1), WkValorArquivo)

                        End If
                        ' ReadLine returns Nothing at end of file. Because VB's string comparison
                        ' treats Nothing and "" as equal, an empty line also ends the loop early.
                        LinhaArquivo = linha.ReadLine
                    End While


                    ' On success, the header id becomes the return value as text.
                    MsgErro = id_Transmissao_DetailGridView

                Else
                    ' No header is written when the file's bank differs from the configured one.
                    MsgErro = "Erro - Arquivo Selecionado não é compativel com o banco selecionado no tipo de arrecadação!"
                End If

            Else
                '##############################################################################################################################
                'INICIO 
                'Verifica o tipo de arrecadação, caso seja arrecadação entra na Condição 
                If tipoarquivo = "Arrecadação" Then
                    ' Only a file whose first line starts with "A" is accepted for this layout
                    ' type.
                    If Mid(LinhaArquivo, 1, 1) = "A" Then


                        'Faz a leitura da primeira linha do arquivo
                        'Separa as informacoes de registro, banco e convenio
                        CodHeader = Mid(LinhaArquivo, 1, 1)
                        ' In this header, positions 3-22 hold the value stored as the header's
                        ' registro, and 43-45 hold the bank code. The header code is tagged with
                        ' "arr" on the next call.
                        nosso_numero = Mid(LinhaArquivo, 3, 20)
                        Banco = Mid(LinhaArquivo, 43, 3)

                        'Verifica se o banco do arquivo e mesmo banco selecionado em tipo de arrecadação
                        If Banco = CodigoDoBanco Or FrmImportaBaixas.ChValidar.Checked = True Then
                            'Se o banco estiver correto busca no banco o id_Transmissao e sobe as informacoes do header na tabela tb_arrecadacao_transmissao
                            id_Transmissao_DetailGridView = GravaRegistroHeader(CodHeader & "arr", nosso_numero, Banco, caminho, Now, sobescrever)

                            ' The loop begins on the "A" header line. Only lines starting with "G"
                            ' are stored, and all other record types are read and ignored.
                            While LinhaArquivo <> Nothing
                                '##############################################################################################################################
                                'INICIO DO SCRIPT PARA LER CADA LINHA 
                                '##############################################################################################################################
                                'Faz a leitura das proximas linhas até chegar na Ultima ou detectar que o arquivo esta corrompido ao nao encontrar a ultima linha correta
                                'Para cada linha encontrada separa e sobe as informacoes na tabela detail apos validar se o id_Transmissao deve ser aplicado
                                'Verifica as informacoes de cada linha e armazena nas variaveis e chama a funcao verificar
                                If Mid(LinhaArquivo, 1, 1) = "G" Then

                                    'alguns arquivos de meses especificos (outubro novembro dezembro 2016) vieram com o código da transmissão com espaço faltando, há esse tratamento
                                    If WkCodFirma <> 114 Then
                                        ' Four characters at 53-56 are compared with the
                                        ' configured agreement for every firm except 114.
                                        Dim WkCodTransTemp As String = Mid(LinhaArquivo, 53, 4)
                                        ' The mismatch counts only when positions 38-40 are not
                                        ' "REC" and 58-60 are not blank. Lines with those values
                                        ' pass even if the code differs.
                                        If cedente <> WkCodTransTemp And Mid(LinhaArquivo, 38, 3) <> "REC" And Mid(LinhaArquivo, 58, 3) <> "   " Then
                                            MsgErro = "Erro - Arquivo Selecionado não é compativel com o banco selecionado no tipo de arrecadação!"
                                            ' Returns from inside the Try, so the Finally block
                                            ' still closes the reader. The header written above
                                            ' stays, together with any "G" lines recorded before
                                            ' this one.
                                            Return MsgErro
                                        End If
                                    End If
                                    Cod_Registro = Mid(LinhaArquivo, 1, 1)
                                    infAdic = Mid(LinhaArquivo, 109, 8)
                                    ' An 8-character slice is assigned to an Integer by implicit
                                    ' conversion, so a non-numeric value here throws and stops the
                                    ' import.
                                    id_Transmissao = Mid(LinhaArquivo, 101, 8)
                                    data = Mid(LinhaArquivo, 22, 8)
                                    data_cred = Mid(LinhaArquivo, 30, 8)
                                    ' Both dates at 22-29 and 30-37 are yyyyMMdd and become
                                    ' dd/MM/yyyy, the same way as in the debit header.
                                    data = Mid(data, 7, 2) & "/" & Mid(data, 5, 2) & "/" & Mid(data, 1, 4)
                                    data_cred = Mid(data_cred, 7, 2) & "/" & Mid(data_cred, 5, 2) & "/" & Mid(data_cred, 1, 4)

                                    ' Ten integer digits and two decimals. For example,
                                    ' "000001234550" becomes "0000012345,50", which is 12345.50.
                                    ValorArquivo = Mid(LinhaArquivo, 82, 10) & "," & Mid(LinhaArquivo, 92, 2)
                                    ' The late-payment amount has five integer digits and two
                                    ' decimals, from 94-100.
                                    ValorMora = Mid(LinhaArquivo, 94, 5) & "," & Mid(LinhaArquivo, 99, 2)

                                    ' The 44 characters at 38-81 are stored as they stand, as the
                                    ' identifying text for the line.
                                    zoom = Mid(LinhaArquivo, 38, 44)

                                    ' Builds dd/MM/yyyy from a yyyyMMdd block at 57-64: day at
                                    ' 63-64, month at 61-62, year at 57-60.
                                    data_baixa = Mid(LinhaArquivo, 63, 2) & "/" & Mid(LinhaArquivo, 61, 2) & "/" & Mid(LinhaArquivo, 57, 4)
                                    ' A value that does not parse as a date, such as blanks or
                                    ' zeros, is stored as an empty string.
                                    If Not IsDate(data_baixa) Then data_baixa = ""

                                    ' data_baixa is reset per line by the check above, so an
                                    ' invalid date does not inherit the previous line's value.
                                    GravaRegistroDetalhe(id_Transmissao_DetailGridView, Banco, Cod_Registro, infAdic, id_Transmissao, data, data_cred, ValorArquivo, ValorMora, zoom, data_baixa)

                                End If
                                'Lê a linha do arquivo
                                LinhaArquivo = linha.ReadLine

                            End While


                            ' The header id is returned as text after the last "G" line.
                            MsgErro = id_Transmissao_DetailGridView


                        Else
                            MsgErro = "Erro - Arquivo Selecionado não é compativel com o banco selecionado no tipo de arrecadação!"
                        End If

                    Else
                        ' The layout type asked for the collection format, but the first line is
                        ' not an "A" header.
                        MsgErro = "Arquivo não compatível com o tipo de arrecadação!"

                    End If
                End If


                ' These three layout types share the detection below. Either the first line is the
                ' fixed 19-character "02RETORNO01COBRANCA" text, or the file is handled as a
                ' 240-position layout keyed by the bank code in its first three characters.
                If tipoarquivo = "Cobrança Sem Registro" _
                Or tipoarquivo = "Cobrança 240 Posições" Or tipoarquivo = "Cob. Simples Com Registro 17/19" Then
                    'inicio 2
                    'procura na linha de cap o convenio cedente para validar o arquivo importado

                    If Mid(LinhaArquivo, 1, 19) = "02RETORNO01COBRANCA" Then

                        ' Header code from 1-9, registro from 23-30 (8 characters), bank code from
                        ' 57-59.
                        CodHeader = Mid(LinhaArquivo, 1, 9)
                        registro = Mid(LinhaArquivo, 23, 8)
                        Banco = Mid(LinhaArquivo, 57, 3)
                        ' Both the bank and the 8-character registro must equal the configured
                        ' values, compared as text with no zero padding.
                        If Banco = CodigoDoBanco And registro = cedente Then

                            ' First pass: reads to the end only to find the trailer line starting
                            ' with "9", whose date is applied to every detail line later.
                            While LinhaArquivo <> Nothing

                                If Mid(LinhaArquivo, 1, 1) = "9" Then
                                    ' Turns a ddMMyy block at 32-37 into ddMM20yy, so the
                                    ' two-digit year is always placed in the 2000s. If several "9"
                                    ' lines exist, the last one wins.
                                    datapg = Mid(LinhaArquivo, 32, 4) & "20" & Mid(LinhaArquivo, 36, 2)
                                End If

                                LinhaArquivo = linha.ReadLine

                            End While
                            ' The reader is closed and a new one opened on the same path because
                            ' the loop above consumed the stream. The second pass starts again at
                            ' the header line.
                            linha.Close()

                            linha = New StreamReader(caminho)
                            LinhaArquivo = linha.ReadLine

                            ' The header is written only after the first pass, so a failure while
                            ' scanning for the trailer leaves no header record.
                            id_Transmissao_DetailGridView = GravaRegistroHeader(CodHeader & "cob", registro, Banco, caminho, Now, sobescrever)

                            While LinhaArquivo <> Nothing

                                '##############################################################################################################################
                                'INICIO DO SCRIPT PARA LER CADA LINHA 
                                '##############################################################################################################################

                                'Para cada linha encontrada separa e sobe as informacoes na tabela detail apos validar se o id_Transmissao deve ser aplicado}

                                'Verifica as informacoes de cada linha e armazena nas variaveis e chama a funcao verificar
                                If Mid(LinhaArquivo, 1, 1) = "1" Then
                                    ' Detail lines start with "1". All other record types,
                                    ' including the header and trailer, are skipped.
                                    Cod_Registro = Mid(LinhaArquivo, 1, 1)
                                    infAdic = Mid(LinhaArquivo, 32, 5)
                                    id_Transmissao = Mid(LinhaArquivo, 115, 6)
                                    ' Date from 26-31 as ddMMyy becomes ddMM20yy, then dd/MM/yyyy
                                    ' two lines below. For example, "010203" becomes "010220" plus
                                    ' "03", which gives "01/02/2003".
                                    data = Mid(LinhaArquivo, 26, 4) & "20" & Mid(LinhaArquivo, 30, 2)
                                    ' Each detail line gets the credit date from the trailer. If
                                    ' no "9" line was found, datapg is empty and the result is
                                    ' "//".
                                    data_cred = datapg
                                    data = Mid(data, 1, 2) & "/" & Mid(data, 3, 2) & "/" & Mid(data, 5, 4)
                                    data_cred = Mid(data_cred, 1, 2) & "/" & Mid(data_cred, 3, 2) & "/" & Mid(data_cred, 5, 4)
                                    ' Amounts have 11 integer digits and 2 decimals. The paid
                                    ' value comes from 76-88 and the late-payment value from
                                    ' 37-49.
                                    ValorArquivo = Mid(LinhaArquivo, 76, 11) & "," & Mid(LinhaArquivo, 87, 2)
                                    ValorMora = Mid(LinhaArquivo, 37, 11) & "," & Mid(LinhaArquivo, 48, 2)
                                    ' Seven characters at 16-22 are the identifier checked against
                                    ' BuscaNossoNumeroFinanceiro for firms 17 and 19.
                                    zoom = Mid(LinhaArquivo, 16, 7)

                                    If WkCodFirma = 17 Then
                                        If Mid(zoom, 1, 3) = "900" Then
                                            ' Jumps to the label just before ReadLine, so for firm
                                            ' 17 a line whose identifier starts with "900" is read
                                            ' past without being recorded.
                                            GoTo pular
                                        End If
                                    End If

                                    If WkCodFirma = 19 Or WkCodFirma = 17 Then
                                        ' When the 7-character identifier is not found (result 0),
                                        ' a different slice is used: 6 characters from 16 for firm
                                        ' 17, or 7 characters from 15 for firm 19. The new value
                                        ' is not looked up again.
                                        If BuscaNossoNumeroFinanceiro(zoom) = 0 Then
                                            If WkCodFirma = 17 Then
                                                zoom = Mid(LinhaArquivo, 16, 6)
                                            Else
                                                zoom = Mid(LinhaArquivo, 15, 7)
                                            End If
                                        End If

                                    End If

                                    ' data_baixa is never set in this branch, so it is passed as
                                    ' the empty string it was initialised to.
                                    GravaRegistroDetalhe(id_Transmissao_DetailGridView, Banco, Cod_Registro, infAdic, id_Transmissao, data, data_cred, ValorArquivo, ValorMora, zoom, data_baixa)

                                End If
' The label sits before ReadLine, so skipped lines still advance the loop instead of repeating
' forever.
pular:


                                'Lê a linha do arquivo
                                LinhaArquivo = linha.ReadLine

                            End While

                            MsgErro = id_Transmissao_DetailGridView
                        Else
                            MsgErro = "Erro - Arquivo Selecionado não é compativel com o banco/convênio selecionado no tipo de arrecadação!"
                        End If
                        'FIM 2

                    Else


                        ' A 240-position file: the header code is the first three characters,
                        ' which are also the bank code.
                        CodHeader = Mid(LinhaArquivo, 1, 3)

                        'inicio 2
                        'procura na linha de cap o convenio cedente para validar o arquivo importado
                        If carteira = "RG" Then

                            'Nova maneira de pegar o Convênio que tambem tem que ser informado na rotina do banco
                            convenio = Mid(LinhaArquivo, 59, 6)
                            'FIM da nova maneira de Utilização do Convênio que tambem tem que ser informado na rotina do banco

                        ElseIf carteira = "17/019" Or carteira = "13" Or carteira = "09" Then

                            ' For these wallets, a 20-character agreement at 33-52 is read and
                            ' validated against the configured agreement.
                            convenio = Mid(LinhaArquivo, 33, 20)

                            Dim verinum As Double = 0.0

                            If CodigoDoBanco = "237" Then

                                ' For bank 237, the whole 20-character field is converted to
                                ' Double, so leading zeros are ignored. Non-numeric text throws.
                                verinum = convenio

                            Else

                                ' For other banks, only the first 9 characters are converted.
                                verinum = Mid(convenio, 1, 9)

                            End If

                            ' Comparing a Double with the string cedente converts cedente to a
                            ' number. For example, "000000000000000012345" equals "12345".
                            If verinum <> cedente Then
                                MsgErro = "Arquivo não compativel com convênio selecionado!"
                                ' Returns before any header is written. The Finally block closes
                                ' the reader.
                                Return MsgErro
                            End If

                        Else

                            ' Other wallets take the first 20 characters as the agreement with no
                            ' validation.
                            convenio = Mid(LinhaArquivo, 1, 20)


                        End If
                        Banco = Mid(LinhaArquivo, 1, 3)
                        ' Only the five bank codes tested below have detail loops. Any other
                        ' matching code gets a header and still returns its id, but records no
                        ' details.
                        If Banco = CodigoDoBanco Then

                            id_Transmissao_DetailGridView = GravaRegistroHeader(CodHeader & "cob", convenio, Banco, caminho, Now, sobescrever)
                            ' Segment T lines hold the title data, and the following segment U
                            ' line holds dates and amounts. T values are kept in the method's
                            ' variables until the U line writes the record, so a U with no
                            ' preceding T reuses older values.
                            If Banco = "748" Then
                                While LinhaArquivo <> Nothing

                                    ' For this bank, both T and U lines are used only when the
                                    ' movement code at 16-17 is "06".
                                    If Mid(LinhaArquivo, 14, 1) = "T" And Mid(LinhaArquivo, 16, 2) = "06" Then

                                        Cod_Registro = Mid(LinhaArquivo, 14, 1)
                                        infAdic = Mid(LinhaArquivo, 100, 5)
                                        ' A transmission field of "*****" is stored as 0. Any
                                        ' other value at 9-13 must be numeric or the assignment
                                        ' throws.
                                        If Mid(LinhaArquivo, 9, 5) <> "*****" Then id_Transmissao = Mid(LinhaArquivo, 9, 5) Else id_Transmissao = 0
                                        data_baixa = Mid(LinhaArquivo, 74, 8)
                                        ' The payment date at 74-81 is ddMMyyyy, so it only needs
                                        ' slashes inserted.
                                        data_baixa = Mid(data_baixa, 1, 2) & "/" & Mid(data_baixa, 3, 2) & "/" & Mid(data_baixa, 5, 4)

                                        ValorMora = Mid(LinhaArquivo, 199, 13) & "," & Mid(LinhaArquivo, 212, 2)
                                        ValorTitulo = Mid(LinhaArquivo, 82, 13) & "," & Mid(LinhaArquivo, 95, 2)
                                        NumeroTitulo = Mid(LinhaArquivo, 38, 20)
                                        NumeroTitulo = Trim(NumeroTitulo)
                                        ' Looks the title number and value up for a mapped number.
                                        ' A non-empty result replaces the number read from the
                                        ' file.
                                        Dim NumeroDe_Para As String = BuscaNossoNumeroDepara(NumeroTitulo, ValorTitulo)
                                        If NumeroDe_Para <> "" Then NumeroTitulo = NumeroDe_Para
                                        ' A blank title number is stored as nine zeros.
                                        If NumeroTitulo = "" Then NumeroTitulo = "000000000"


                                    End If

                                    If Mid(LinhaArquivo, 14, 1) = "U" And Mid(LinhaArquivo, 16, 2) = "06" Then
                                        data = Mid(LinhaArquivo, 138, 8)
                                        data_cred = Mid(LinhaArquivo, 146, 8)
                                        ' A credit date of all zeros or blanks falls back to the
                                        ' occurrence date from 138-145.
                                        If data_cred = "00000000" Or Trim(data_cred) = "" Then data_cred = data
                                        data = Mid(data, 1, 2) & "/" & Mid(data, 3, 2) & "/" & Mid(data, 5, 4)
                                        data_cred = Mid(data_cred, 1, 2) & "/" & Mid(data_cred, 3, 2) & "/" & Mid(data_cred, 5, 4)

                                        ValorArquivo = Mid(LinhaArquivo, 78, 13) & "," & Mid(LinhaArquivo, 91, 2)
                                        ' U lines with a zero amount are skipped, so only paid
                                        ' titles are recorded.
                                        If ValorArquivo > 0 Then

                                            GravaRegistroDetalhe(id_Transmissao_DetailGridView, Banco, Cod_Registro, infAdic, id_Transmissao, data, data_cred, ValorArquivo, ValorMora, NumeroTitulo, data_baixa)

                                        End If
                                    End If

                                    LinhaArquivo = linha.ReadLine

                                End While
                            End If

                            ' Unlike the block above, T and U lines are taken without a
                            ' movement-code filter.
                            If Banco = "104" Then
                                While LinhaArquivo <> Nothing

                                    If Mid(LinhaArquivo, 14, 1) = "T" Then
                                        Cod_Registro = Mid(LinhaArquivo, 14, 1)
                                        infAdic = Mid(LinhaArquivo, 100, 5)
                                        id_Transmissao = Mid(LinhaArquivo, 9, 5)

                                        ValorMora = Mid(LinhaArquivo, 199, 13) & "," & Mid(LinhaArquivo, 212, 2)
                                        ' When the wallet is RG and positions 40-41 are "14", the
                                        ' title number is the 15 characters from 42. Otherwise it
                                        ' is 9 characters from 48, for every firm.
                                        If carteira = "RG" And Mid(LinhaArquivo, 40, 2) = "14" Then
                                            NumeroTitulo = Mid(LinhaArquivo, 42, 15)
                                        Else
                                            If WkCodFirma = 90 Or WkCodFirma = 28 Then
                                                NumeroTitulo = Mid(LinhaArquivo, 48, 9)
                                            Else
                                                NumeroTitulo = Mid(LinhaArquivo, 48, 9)
                                            End If
                                        End If
                                        NumeroTitulo = Trim(NumeroTitulo)
                                        If NumeroTitulo = "" Then NumeroTitulo = "000000000"
                                    End If

                                    If Mid(LinhaArquivo, 14, 1) = "U" Then

                                        data = Mid(LinhaArquivo, 138, 8)
                                        data_cred = Mid(LinhaArquivo, 146, 8)
                                        ' Only an all-zero credit date falls back to the
                                        ' occurrence date here. A blank one is kept and becomes
                                        ' "//".
                                        If data_cred = "00000000" Then data_cred = data
                                        data = Mid(data, 1, 2) & "/" & Mid(data, 3, 2) & "/" & Mid(data, 5, 4)
                                        data_cred = Mid(data_cred, 1, 2) & "/" & Mid(data_cred, 3, 2) & "/" & Mid(data_cred, 5, 4)

                                        ValorArquivo = Mid(LinhaArquivo, 78, 13) & "," & Mid(LinhaArquivo, 91, 2)
                                        If ValorArquivo > 0 Then

                                            GravaRegistroDetalhe(id_Transmissao_DetailGridView, Banco, Cod_Registro, infAdic, id_Transmissao, data, data_cred, ValorArquivo, ValorMora, NumeroTitulo, data_baixa)
                                        End If
                                    End If
                                    LinhaArquivo = linha.ReadLine
                                End While
                            End If

                            ' For this bank, infAdic is empty and the late-payment amount is
                            ' always 0.
                            If Banco = "033" Then
                                While LinhaArquivo <> Nothing

                                    If Mid(LinhaArquivo, 14, 1) = "T" Then
                                        Cod_Registro = Mid(LinhaArquivo, 14, 1)
                                        infAdic = ""
                                        id_Transmissao = Mid(LinhaArquivo, 9, 5)
                                        ' The payment date from 70-77 comes from the T line and is
                                        ' kept for the U line that follows.
                                        data_baixa = Mid(LinhaArquivo, 70, 8)
                                        data_baixa = Mid(data_baixa, 1, 2) & "/" & Mid(data_baixa, 3, 2) & "/" & Mid(data_baixa, 5, 4)
                                        ValorMora = 0

                                        If WkCodFirma = 19 Then
                                            ' Firm 19 takes a 13-character title number from 41.
                                            ' Other firms take 12 characters.
                                            NumeroTitulo = Mid(LinhaArquivo, 41, 13)
                                        Else
                                            NumeroTitulo = Mid(LinhaArquivo, 41, 12)
                                        End If

                                    End If

                                    If Mid(LinhaArquivo, 14, 1) = "U" Then

                                        data = Mid(LinhaArquivo, 138, 8)
                                        data_cred = Mid(LinhaArquivo, 146, 8)
                                        data = Mid(data, 1, 2) & "/" & Mid(data, 3, 2) & "/" & Mid(data, 5, 4)
                                        data_cred = Mid(data_cred, 1, 2) & "/" & Mid(data_cred, 3, 2) & "/" & Mid(data_cred, 5, 4)

                                        ' The amount has 10 integer digits from 81 plus 2
                                        ' decimals. This block has no positive-value check, so
                                        ' zero amounts are recorded too.
                                        ValorArquivo = Mid(LinhaArquivo, 81, 10) & "," & Mid(LinhaArquivo, 91, 2)

                                        GravaRegistroDetalhe(id_Transmissao_DetailGridView, Banco, Cod_Registro, infAdic, id_Transmissao, data, data_cred, ValorArquivo, ValorMora, NumeroTitulo, data_baixa)
                                    End If

                                    LinhaArquivo = linha.ReadLine

                                End While
                            End If

                            If Banco = "001" Then
                                While LinhaArquivo <> Nothing

                                    If Mid(LinhaArquivo, 14, 1) = "T" Then
                                        Cod_Registro = Mid(LinhaArquivo, 14, 1)
                                        infAdic = ""
                                        id_Transmissao = Mid(LinhaArquivo, 9, 5)

                                        ValorMora = Mid(LinhaArquivo, 199, 13) & "," & Mid(LinhaArquivo, 212, 2)
                                        ' The title number is the 10 characters at 45-54.
                                        NumeroTitulo = Mid(LinhaArquivo, 45, 10)

                                        If WkCodFirma = 101 Then
                                            ' For firm 101, the first character is replaced with
                                            ' "0". For example, "1234567890" becomes "0234567890".
                                            NumeroTitulo = "0" & Mid(NumeroTitulo, 2, 9)
                                        End If
                                    End If

                                    If Mid(LinhaArquivo, 14, 1) = "U" Then

                                        data = Mid(LinhaArquivo, 138, 8)
                                        data_cred = Mid(LinhaArquivo, 146, 8)
                                        data = Mid(data, 1, 2) & "/" & Mid(data, 3, 2) & "/" & Mid(data, 5, 4)
                                        data_cred = Mid(data_cred, 1, 2) & "/" & Mid(data_cred, 3, 2) & "/" & Mid(data_cred, 5, 4)

                                        ValorArquivo = Mid(LinhaArquivo, 81, 10) & "," & Mid(LinhaArquivo, 91, 2)
                                        If ValorArquivo > 0 Then
                                            ' data_baixa is not set by this bank's lines, so it
                                            ' carries whatever value it already held, which is
                                            ' empty in this path.
                                            GravaRegistroDetalhe(id_Transmissao_DetailGridView, Banco, Cod_Registro, infAdic, id_Transmissao, data, data_cred, ValorArquivo, ValorMora, NumeroTitulo, data_baixa)
                                        End If
                                    End If
                                    LinhaArquivo = linha.ReadLine

                                End While
                            End If
                            If Banco = "237" Then
                                While LinhaArquivo <> Nothing

                                    If Mid(LinhaArquivo, 14, 1) = "T" Then
                                        Cod_Registro = Mid(LinhaArquivo, 14, 1)
                                        infAdic = ""
                                        id_Transmissao = Mid(LinhaArquivo, 9, 5)

                                        ValorMora = Mid(LinhaArquivo, 199, 13) & "," & Mid(LinhaArquivo, 212, 2)

                                        ' For this bank, the title number is 15 characters from
                                        ' 59.
                                        NumeroTitulo = Mid(LinhaArquivo, 59, 15)
                                    End If

                                    If Mid(LinhaArquivo, 14, 1) = "U" Then

                                        data = Mid(LinhaArquivo, 138, 8)
                                        data_cred = Mid(LinhaArquivo, 146, 8)
                                        data = Mid(data, 1, 2) & "/" & Mid(data, 3, 2) & "/" & Mid(data, 5, 4)
                                        data_cred = Mid(data_cred, 1, 2) & "/" & Mid(data_cred, 3, 2) & "/" & Mid(data_cred, 5, 4)

                                        ValorArquivo = Mid(LinhaArquivo, 78, 13) & "," & Mid(LinhaArquivo, 91, 2)

                                        If ValorArquivo > 0 Then
                                            GravaRegistroDetalhe(id_Transmissao_DetailGridView, Banco, Cod_Registro, infAdic, id_Transmissao, data, data_cred, ValorArquivo, ValorMora, NumeroTitulo, data_baixa)
                                        End If
                                    End If

                                    LinhaArquivo = linha.ReadLine
                                End While
                            End If

                            ' Reached whichever bank block ran, so any matching bank returns the
                            ' header id.
                            MsgErro = id_Transmissao_DetailGridView
                        Else
                            MsgErro = "Erro - Arquivo Selecionado não é compativel com o banco selecionado no tipo de arrecadação!"
                        End If

                    End If
                End If

                ' Besides configuration, this branch is reached through the firm 62 override
                ' above. For a bank other than 001 or 237, nothing is written and the empty
                ' MsgErro is returned.
                If tipoarquivo = "Cobranca 400 Posições" Then

                    'inicio 2
                    If CodigoDoBanco = "001" Or CodigoDoBanco = "237" Then

                        ' The header must start with "0" and have "COBRANCA" at 12-19.
                        If Mid(LinhaArquivo, 1, 1) = "0" And Mid(LinhaArquivo, 12, 8) = "COBRANCA" Then

                            CodHeader = Mid(LinhaArquivo, 1, 1)
                            ' Registro is 20 characters at 150-169, and the bank code is at 77-79.
                            registro = Mid(LinhaArquivo, 150, 20)
                            Banco = Mid(LinhaArquivo, 77, 3)
                            If Banco = CodigoDoBanco Then

                                ' The header code is tagged "COB400" so these headers are told
                                ' apart from the 240-position ones.
                                id_Transmissao_DetailGridView = GravaRegistroHeader(CodHeader & "COB400", registro, Banco, caminho, Now, sobescrever)
                                While LinhaArquivo <> Nothing

                                    ' Lines of type "7" are recorded for both banks. Type "1"
                                    ' lines are recorded only for bank 237, in the block further
                                    ' down.
                                    If Mid(LinhaArquivo, 1, 1) = "7" Then

                                        Cod_Registro = Mid(LinhaArquivo, 1, 1)
                                        infAdic = "0"
                                        ' The transmission id is the 6 characters at 396-401 and
                                        ' must be numeric.
                                        id_Transmissao = Mid(LinhaArquivo, 396, 6)
                                        data = Mid(LinhaArquivo, 111, 6)
                                        ' The ddMMyy dates at 111-116 and 176-181 become ddMM20yy,
                                        ' then dd/MM/yyyy.
                                        data = Mid(data, 1, 4) & "20" & Mid(data, 5, 2)
                                        data_cred = Mid(LinhaArquivo, 176, 6)
                                        data_cred = Mid(data_cred, 1, 4) & "20" & Mid(data_cred, 5, 2)
                                        data = Mid(data, 1, 2) & "/" & Mid(data, 3, 2) & "/" & Mid(data, 5, 4)
                                        data_cred = Mid(data_cred, 1, 2) & "/" & Mid(data_cred, 3, 2) & "/" & Mid(data_cred, 5, 4)
                                        ' The amount has 11 integer digits and 2 decimals at
                                        ' 254-266.
                                        ValorArquivo = Mid(LinhaArquivo, 254, 11) & "," & Mid(LinhaArquivo, 265, 2)
                                        ' Nothing assigned to a Decimal gives 0, so no
                                        ' late-payment amount is stored for this layout.
                                        ValorMora = Nothing
                                        NumeroTitulo = Mid(LinhaArquivo, 71, 10)
                                        ' Rereads the same date field as data, and after
                                        ' formatting it is passed in the data_baixa position of
                                        ' the detail call. A blank field is passed as an empty
                                        ' string.
                                        zoom = Trim(Mid(LinhaArquivo, 111, 6))

                                        If zoom <> "" Then
                                            zoom = Mid(zoom, 1, 4) & "20" & Mid(zoom, 5, 2)
                                            zoom = Mid(zoom, 1, 2) & "/" & Mid(zoom, 3, 2) & "/" & Mid(zoom, 5, 4)

                                        End If

                                        GravaRegistroDetalhe(id_Transmissao_DetailGridView, Banco, Cod_Registro, infAdic, id_Transmissao, data, data_cred, ValorArquivo, ValorMora, NumeroTitulo, zoom)

                                    End If

                                    ' Same layout as type "7", except that the credit date comes
                                    ' from 296-301 and the title number from 72-81.
                                    If Mid(LinhaArquivo, 1, 1) = "1" And CodigoDoBanco = "237" Then

                                        Cod_Registro = Mid(LinhaArquivo, 1, 1)
                                        infAdic = "0"
                                        id_Transmissao = Mid(LinhaArquivo, 396, 6)
                                        data = Mid(LinhaArquivo, 111, 6)
                                        data = Mid(data, 1, 4) & "20" & Mid(data, 5, 2)
                                        data_cred = Mid(LinhaArquivo, 296, 6)
                                        data_cred = Mid(data_cred, 1, 4) & "20" & Mid(data_cred, 5, 2)
                                        data = Mid(data, 1, 2) & "/" & Mid(data, 3, 2) & "/" & Mid(data, 5, 4)
                                        data_cred = Mid(data_cred, 1, 2) & "/" & Mid(data_cred, 3, 2) & "/" & Mid(data_cred, 5, 4)
                                        ValorArquivo = Mid(LinhaArquivo, 254, 11) & "," & Mid(LinhaArquivo, 265, 2)
                                        ValorMora = Nothing
                                        NumeroTitulo = Mid(LinhaArquivo, 72, 10)
                                        zoom = Trim(Mid(LinhaArquivo, 111, 6))

                                        If zoom <> "" Then
                                            zoom = Mid(zoom, 1, 4) & "20" & Mid(zoom, 5, 2)
                                            zoom = Mid(zoom, 1, 2) & "/" & Mid(zoom, 3, 2) & "/" & Mid(zoom, 5, 4)

                                        End If

                                        GravaRegistroDetalhe(id_Transmissao_DetailGridView, Banco, Cod_Registro, infAdic, id_Transmissao, data, data_cred, ValorArquivo, ValorMora, NumeroTitulo, zoom)

                                    End If

                                    LinhaArquivo = linha.ReadLine
                                End While
                                ' Returned even when no "7" or "1" lines were found.
                                MsgErro = id_Transmissao_DetailGridView
                            Else
                                MsgErro = "Erro - Arquivo Selecionado não é compativel com o banco selecionado no tipo de arrecadação!"
                            End If

                        Else
                            MsgErro = "Arquivo não compatível com o tipo de arrecadação!"

                        End If

                    End If
                End If

                ' This layout type has no first-line format check. The bank code and agreement in
                ' the header alone decide whether the file is accepted.
                If tipoarquivo = "Cob. Reg. 240 Posições Santander" Then

                    CodHeader = "033REG240"
                    ' The 9-character agreement at 53-61 is compared with cedente after CInt on
                    ' both, so leading zeros do not matter. Non-numeric text in either throws.
                    registro = Mid(LinhaArquivo, 53, 9)
                    Banco = Mid(LinhaArquivo, 1, 3)
                    If Banco = "033" And CInt(registro) = CInt(cedente) Then

                        id_Transmissao_DetailGridView = GravaRegistroHeader(CodHeader, registro, Banco, caminho, Now, sobescrever)
                        While LinhaArquivo <> Nothing

                            If Mid(LinhaArquivo, 14, 1) = "T" Then

                                Cod_Registro = Mid(LinhaArquivo, 14, 1)
                                ' infAdic joins 93-95 and 96-99 with a hyphen. For example,
                                ' "1234567" becomes "123-4567".
                                infAdic = Mid(LinhaArquivo, 93, 3) & "-" & Mid(LinhaArquivo, 96, 4)
                                id_Transmissao = Mid(LinhaArquivo, 9, 5)
                                data_baixa = Mid(LinhaArquivo, 70, 8)
                                data_baixa = Mid(data_baixa, 1, 2) & "/" & Mid(data_baixa, 3, 2) & "/" & Mid(data_baixa, 5, 4)


                                ' The late-payment amount has 13 integer digits from 194 plus 2
                                ' decimals. This is a different offset from the 199 used by the
                                ' other 240-position blocks.
                                ValorMora = Mid(LinhaArquivo, 194, 13) & "," & Mid(LinhaArquivo, 207, 2)

                                NumeroTitulo = Mid(LinhaArquivo, 41, 12)

                            End If

                            If Mid(LinhaArquivo, 14, 1) = "U" Then

                                data = Mid(LinhaArquivo, 138, 8)
                                data_cred = Mid(LinhaArquivo, 146, 8)
                                data = Mid(data, 1, 2) & "/" & Mid(data, 3, 2) & "/" & Mid(data, 5, 4)
                                data_cred = Mid(data_cred, 1, 2) & "/" & Mid(data_cred, 3, 2) & "/" & Mid(data_cred, 5, 4)

                                ValorArquivo = Mid(LinhaArquivo, 78, 13) & "," & Mid(LinhaArquivo, 91, 2)

                                ' Zero-value U lines are skipped, as in most of the 240-position
                                ' blocks.
                                If ValorArquivo > 0 Then

                                    GravaRegistroDetalhe(id_Transmissao_DetailGridView, Banco, Cod_Registro, infAdic, id_Transmissao, data, data_cred, ValorArquivo, ValorMora, NumeroTitulo, data_baixa)
                                End If
                            End If

                            LinhaArquivo = linha.ReadLine

                        End While
                        MsgErro = id_Transmissao_DetailGridView

                    Else
                        MsgErro = "Erro - Arquivo Selecionado não é compativel com o banco selecionado no tipo de arrecadação!"

                    End If
                End If

            End If
            Finally
                ' Closes whichever reader is current. That is the second one when the 17/19 branch
                ' reopened the file.
                linha.Close()
            End Try
        End If

        ' Callers tell success from failure by the content of this string: a numeric id on
        ' success, message text or an empty string otherwise.
        Return MsgErro
    End Function

End Class
