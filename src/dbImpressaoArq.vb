Imports Arrecadacao.CadSis
Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Builds the print file and feeds the FrmImpressaoArq form. The Alimenta methods bind the form's
''' combos and boxes, and GerarArquivo writes the file. Each remaining function runs one query
''' through the shared conn and returns either a formatted piece or a looked-up value, which
''' GerarArquivo or the record builders splice into a line. The class keeps no fields of its own:
''' all state lives in the form's controls, the shared connection and locals.
''' </summary>
Public Class dbImpressaoArq
    ''' <summary>
    ''' Puts the form back to its starting state. The exercise box is refilled from WkExercicio
    ''' rather than cleared, so a new run defaults to that exercise.
    ''' </summary>
    Public Sub Limpar()
        FrmImpressaoArq.TxtExercicio.Text = WkExercicio
        FrmImpressaoArq.TxtDatadoArquivo.Value = Now()
        FrmImpressaoArq.CmbArrecadacao.SelectedValue = -1
        FrmImpressaoArq.CmbSistema.SelectedValue = -1
        FrmImpressaoArq.TxtComentario.Text = ""

    End Sub
    ''' <summary>
    ''' Counts the open instalments of earlier years for one cadastro (parcela &gt; 0, pagamento
    ''' null). exercicio is lowered by one first, so for exercise N the query takes rows with ano up
    ''' to N-1, or with data_inscricao_divida in a year before N-1. GerarArquivo only tests the
    ''' result against zero. The function has no declared type, so the Integer count comes back as
    ''' Object.
    ''' </summary>
    Public Function BuscaDebitoAnterior(exercicio As Integer, sistema As Integer, cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim achoudebito As Integer = 0
        exercicio = exercicio - 1
        'Verifica se existem débitos anteriores em aberto

        cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and (ano <= @exercicio or year(data_inscricao_divida) < @exercicio) and pagamento is null and parcela > 0"
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

        cmd.Connection = conn
        ' conn is shared by the whole class. It is opened only when closed and closed again after
        ' the scalar, so on success each helper leaves it closed for the next one.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        achoudebito = cmd.ExecuteScalar()
        conn.Close()
        Return achoudebito
    End Function
    ''' <summary>
    ''' Shows the convenio_cedente and agencia of the chosen collection type on the form. It uses
    ''' the same join of tb_tipo_arrecadacao to tb_cadbanc that GerarArquivo runs later. There is no
    ''' Try here, so an id with no row makes Rows(0) throw to the caller.
    ''' </summary>
    Public Sub AlimentaBancoCedente(id_arrecadacao As Integer)
        Dim ds As New DataSet
        Dim adp As New SqlClient.SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = @id", conn)
        adp.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id_arrecadacao
        adp.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)


        FrmImpressaoArq.TxtCedente.Text = row("convenio_cedente").ToString()
        FrmImpressaoArq.TxtAgencia.Text = row("agencia").ToString()
    End Sub
    ''' <summary>
    ''' Binds CmbArrecadacao to every collection type, with the id as value and a display text
    ''' joining bank code, bank description and tipo with " - ", ordered by bank description. That
    ''' id is what GerarArquivo and AlimentaBancoCedente look up. Any error is swallowed and leaves
    ''' the combo as it was.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            Dim ad As New SqlClient.SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id order by tb_cadbanc.descricao", conn)
            Dim t As New DataSet
            ad.Fill(t)
            FrmImpressaoArq.CmbArrecadacao.DataSource = t.Tables(0).DefaultView
            FrmImpressaoArq.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmImpressaoArq.CmbArrecadacao.ValueMember = "id"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Binds CmbSistema to tb_sistemas, showing "codigo - descricao" and using codigo as the value
    ''' that GerarArquivo receives as sistema. codigo is cast to varchar, and descricao to
    ''' varchar(max), so the whole description shows.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim ad As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim t As New DataSet
            ad.Fill(t)
            FrmImpressaoArq.CmbSistema.DataSource = t.Tables(0).DefaultView
            FrmImpressaoArq.CmbSistema.DisplayMember = "coluna12"
            FrmImpressaoArq.CmbSistema.ValueMember = "codigo"

            ' The agency and agreement boxes belong to a collection type, so they are emptied
            ' here; AlimentaBancoCedente is what fills them.
            FrmImpressaoArq.TxtAgencia.Text = ""
            FrmImpressaoArq.TxtCedente.Text = ""
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes the whole print file and returns a success message with the chosen path, or an empty
    ''' string if the save dialog is cancelled. The file has one header line A, then, for each
    ''' taxpayer of the exercise and sistema, one B line followed by one C line per instalment. All
    ''' bank settings come from one tb_tipo_arrecadacao row, so at most one barcode branch serves
    ''' every instalment. The agencia argument is replaced from that row before it is used.
    ''' </summary>
    Public Function GerarArquivo(exercicio As Integer, data_geracao As String, tipo_Arrecadacao As Integer, sistema As Integer, comentarios As String, agencia As String, cedente As String, chiss As Boolean)
        Dim vencimento As Object
        Dim arquivo_gerado As String = ""
        ' wcontrole_nossonumero receives the desconto_unica percentage from BuscaDesconto, and
        ' totalgeral_com_desconto receives the vlr_expediente_finan amount from
        ' BuscaExpedienteFinanceiro. Both are read once per file, are 0 when tb_vencimento has no
        ' row, and are applied only to parcela 0 rows.
        Dim wcontrole_nossonumero As Decimal = BuscaDesconto(exercicio, sistema)
        Dim totalgeral_com_desconto As Decimal = BuscaExpedienteFinanceiro(exercicio, sistema)
        Dim linhaarq_canhoto As String = ""
        Dim linhaarq_detalhe As String = ""
        ' The line counter is kept as a string and bumped through CInt. The header is 0, and every
        ' B and C line then takes the next number in write order, e.g. A=0, B=1, C=2, C=3, B=4,
        ' C=5.
        Dim num_linha As String = "0"


        ' The branch chosen in the instalment loop calls one of these generators for every
        ' instalment. Items 0 and 1 of the returned list are read as barcode and typeable line.
        ' Item 2 is read as the check digit, or, in the banco 104 branch, as the whole control
        ' number.
        Dim dbbar033semregistro As New dbBarra033SemRegistro
        Dim dbbarbbsemregistro As New dbBarraBBSemRegistro
        Dim dbbar033_240 As New dbBarra033_240
        Dim dbbar033_240Reg As New dbBarra033_240REG
        Dim dbbar033_santander As New dbBarra033_Santander
        Dim dbbarCaixaFederalSemRegistro As New dbBarraCaixaFederalSR
        Dim dbbarCaixaFederalRegistro As New dbBarraCaixaFederalRG
        Dim dbbar237semregistro As New dbBarra237SemRegistro
        Dim dbarrecadacaos As New dbArrecadacao

        Dim banco As String = ""
        Dim tipo_cobranca As String = ""
        Dim cedente_convenio As String = ""
        Dim carteira As String = ""
        Dim conta As String = ""
        Dim arraybarra As New ArrayList
        Dim totalgeral_parcela As Decimal = 0
        Dim num_controle As String = ""
        Dim linhadigitavel As String = ""
        Dim codigodebarra As String = ""
        Dim digito_nossonumero As String = ""
        Dim nosso_numero As String = ""
        Dim PagoAnterior As String = ""
        Dim cpfcpnt As String = ""
        Dim recebe_aposvencto As String = ""
        Dim segmento_santander As String = ""
        Dim mensagem_blt As String = ""


        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.InitialDirectory = "C:\"
        saveFileDialog1.FileName = exercicio & "_" & sistema & "_imp.txt"

        saveFileDialog1.Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"


        ' Nothing is read or written unless the user confirms the dialog; on cancel the function
        ' returns the empty arquivo_gerado.
        If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            FrmImpressaoArq.PictureCarregando.Visible = True
            ' Refresh paints the loading picture at once. The loop below runs on the UI thread, so
            ' without it the form would not repaint until DoEvents is first reached.
            FrmImpressaoArq.PictureCarregando.Refresh()
            ' FileMode.Create replaces any existing file. Encoding.Default is the machine's ANSI
            ' code page; with a single-byte code page each accented character takes one byte, so
            ' the fixed character widths below are also byte widths.
            Using sw As New StreamWriter(New FileStream(saveFileDialog1.FileName, FileMode.Create), System.Text.Encoding.Default)
            Dim dst As New DataSet
            Dim adpt As New SqlClient.SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = @id", conn)
            adpt.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = tipo_Arrecadacao
            adpt.Fill(dst)
            ' Only the first row is used, and an unknown tipo_Arrecadacao makes Rows(0) throw
            ' before any line is written.
            Dim rws As DataRow = dst.Tables(0).Rows(0)


            banco = rws("banc").ToString()
            tipo_cobranca = rws("tipo").ToString()
            cedente_convenio = rws("convenio_cedente").ToString()
            ' Only the first two characters of carteira are kept; the banco 104 branch compares
            ' them with "RG".
            carteira = Mid(rws("carteira").ToString(), 1, 2)
            ' The agency used for the header and the bank calls comes from this row, not from the
            ' agencia argument. cedente in the header, however, is still the argument value.
            agencia = rws("agencia").ToString()
            conta = rws("conta").ToString()
            recebe_aposvencto = rws("recebe_aposvencto").ToString()
            segmento_santander = rws("segmento").ToString()

            '-----------
            ' Comeco das Linhas.


            'Criar Linha Tipo A CABECALHO
            '----------------------------

            linhaarq_canhoto = "A"
            ' The header is 700 characters: "A", line number 000000, "0002", the generation date
            ' as ddMMyyyy, a 4-character agency, cedente padded to 14, the comment padded to 50,
            ' 612 blanks and a closing "A". Trace: 1+6+4+8+4+14+50+612+1 = 700.
            linhaarq_canhoto = linhaarq_canhoto & num_linha.PadLeft(6, "0")

            linhaarq_canhoto = linhaarq_canhoto & "0002"
            ' data_geracao must be in dd/MM/yyyy form. Characters 1-2, 4-5 and 7-10 are joined
            ' without the slashes into eight digits.
            linhaarq_canhoto = linhaarq_canhoto & Mid(data_geracao, 1, 2) & Mid(data_geracao, 4, 2) & Mid(data_geracao, 7, 4)
            linhaarq_canhoto = linhaarq_canhoto & Mid(agencia.PadLeft(4, "0"), 1, 4)
            ' cedente and comentarios are padded but not cut, so longer text pushes the line past
            ' 700 and raises the warning below.
            linhaarq_canhoto = linhaarq_canhoto & cedente.PadRight(14, " ")
            linhaarq_canhoto = linhaarq_canhoto & comentarios.PadRight(50, " ")
            linhaarq_canhoto = linhaarq_canhoto & Space(612)


            linhaarq_canhoto = linhaarq_canhoto & "A"

            ' The length check only shows a message; the line is written anyway and generation
            ' goes on.
            If Len(linhaarq_canhoto) <> 700 Then
                MsgBox("Erro na Geração da Linha tipo A")
            End If
            sw.WriteLine(linhaarq_canhoto)

            'Criar Linha Tipo B DADOS CONTRIBUINTE
            '-------------------------------------

            num_linha = CInt(num_linha) + 1
            Dim fds As New DataSet
            ' Returns one row per distinct contribuinte and seqsistema of the exercise, ordered by
            ' seqsistema. Only rows with cddivida and cdsubdivida 0 and no data_inclusao_divida
            ' count. A seqsistema held by two contribuintes yields two B lines, and each is
            ' followed by all of that seqsistema's instalments, since the instalment query filters
            ' by seqsistema only.
            Dim adpi As New SqlClient.SqlDataAdapter("select contribuinte,seqsistema from tb_cadastro_financeiro where sistema=@sistema and ano = @exercicio and cddivida=0 and cdsubdivida=0 and data_inclusao_divida is null group by contribuinte,seqsistema ORDER BY SEQSISTEMA", conn)
            adpi.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adpi.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            adpi.Fill(fds)
            Dim dei As DataRow
            For Each dei In fds.Tables(0).Rows
                linhaarq_detalhe = "B"
                linhaarq_detalhe = linhaarq_detalhe & num_linha.PadLeft(6, "0")
                ' sistema 2 uses DadosIptu, and 3 and 4 use DadosIssTlf. Both builders return 1267
                ' characters ending in their own "B", so a well-formed line is 1+6+1267 = 1274
                ' here. Any other sistema leaves only the seven-character prefix and trips the
                ' length check.
                If sistema = 2 Then
                    linhaarq_detalhe = linhaarq_detalhe & DadosIptu(exercicio, dei("seqsistema"))
                End If
                If sistema = 3 Or sistema = 4 Then
                    linhaarq_detalhe = linhaarq_detalhe & DadosIssTlf(exercicio, dei("seqsistema"), sistema)
                End If

                Dim contalinhareal As String = Len(linhaarq_detalhe)

                If Len(linhaarq_detalhe) <> 1274 Then
                    MsgBox("Erro na Geração da Linha tipo B, cadastro: " & dei("seqsistema"))
                End If
                ' The flag is "S" when BuscaDebitoAnterior finds any open earlier-year instalment
                ' and "N" otherwise. The flag, the document and the city block all go after the
                ' builder's closing "B", so the written B line is 1274+1+14 = 1289 characters, or
                ' 1489 with the 200-character city block.
                If BuscaDebitoAnterior(exercicio, sistema, dei("seqsistema")) > 0 Then
                    PagoAnterior = "S"
                Else
                    PagoAnterior = "N"
                End If
                linhaarq_detalhe = linhaarq_detalhe & PagoAnterior
                'CPF/CNPJ DO CONTRIBUINTE
                cpfcpnt = BuscaCpfCnpjPagagor(dei("contribuinte"))
                ' For the registered 240-position type, a taxpayer without CPF or CNPJ gets a
                ' warning, but the line is still written with 14 blanks in that field.
                If tipo_cobranca = "Cob. Reg. 240 Posições Santander" Then
                    If cpfcpnt = "" Then
                        MsgBox("Problemas no cpf/cnpj do contribuinte cadastrado sob n.º: " & dei("contribuinte"))
                    End If
                End If
                ' The document is right-aligned in 14 characters, so an 11-digit CPF gets three
                ' leading spaces; anything longer keeps its first 14 characters.
                linhaarq_detalhe = linhaarq_detalhe & Mid(cpfcpnt.PadLeft(14, " "), 1, 14)
                'IPI=DADOS DO IMOVEL
                Dim ipicidade As String = ""
                ' Only sistema 2 gets the 200-character block from DadosIptuCidade. ipicidade
                ' holds the whole line plus that block, so it replaces linhaarq_detalhe only when
                ' it was built; for other sistemas it stays empty and the line is unchanged.
                If sistema = 2 Then
                    ipicidade = linhaarq_detalhe & DadosIptuCidade(exercicio, dei("seqsistema"))
                End If
                If ipicidade <> "" Then
                    linhaarq_detalhe = ipicidade
                End If

                ' The B line is written before its instalments are queried, so each B line is
                ' directly followed by its own C lines.
                sw.WriteLine(linhaarq_detalhe)
                mensagem_blt = ""
                'Criar Linha Tipo C DADOS DA DIVIDA / Parcela (DADOS DO BOLETO)
                '--------------------------------------------------------------
                num_linha = CInt(num_linha) + 1
                ' The instalment query runs once per taxpayer. When it finds no rows, the B line
                ' stands alone and the counter is still advanced once.
                Dim dssi As New DataSet
                ' Uses the same filter as the taxpayer query, now for one seqsistema, ordered by
                ' parcela so parcela 0 comes out before the numbered instalments.
                Dim adpis As New SqlClient.SqlDataAdapter("select * from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@seqsistema and ano = @exercicio and cddivida=0 and cdsubdivida=0 and data_inclusao_divida is null order by sistema,seqsistema,ano,parcela", conn)
                adpis.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                adpis.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                adpis.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = dei("seqsistema")

                adpis.Fill(dssi)
                Dim dewi As DataRow
                For Each dewi In dssi.Tables(0).Rows
                    ' mensagem_blt is cleared per instalment, so a Pix code found for one
                    ' instalment never carries into the next.
                    mensagem_blt = ""
                    linhaarq_detalhe = "C"
                    linhaarq_detalhe = linhaarq_detalhe & num_linha.PadLeft(6, "0")
                    ' seqsistema is zero-padded to 15 but not cut, and parcela is cut to 3 digits.
                    linhaarq_detalhe = linhaarq_detalhe & dewi("seqsistema").ToString().PadLeft(15, "0")
                    linhaarq_detalhe = linhaarq_detalhe & Mid(dewi("parcela").ToString().PadLeft(3, "0"), 1, 3)

                    'numero_controle."MSG"."COD BARRAS"."LINHA DIGITAVEL"            

                    If tipo_cobranca = "Arrecadação" Then

                        ' Each branch starts from the row's valor and, for parcela 0 only, takes
                        ' off the desconto_unica percentage. When vlr_expediente_finan is set,
                        ' that fee is kept out of the discount: valor 1000.00, fee 5.00 and 10
                        ' give 995.00, minus 99.50, plus 5.00 = 900.50. Without the fee the result
                        ' is 1000.00 minus 100.00 = 900.00. The barcode, the Pix lookup and the
                        ' amount field all use this discounted figure.
                        totalgeral_parcela = dewi("valor").ToString()
                        If wcontrole_nossonumero > 0 And dewi("parcela") = 0 Then
                            If totalgeral_com_desconto <> 0 Then
                                totalgeral_parcela = totalgeral_parcela - totalgeral_com_desconto
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                                totalgeral_parcela = totalgeral_parcela + totalgeral_com_desconto
                            Else
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                            End If
                        End If
                        ' This branch has no banco condition, so it runs for any bank whose tipo
                        ' text is "Arrecadação". dbArrecadacao builds the barcode from the
                        ' agreement, the discounted amount, nossonumero, due date, parcela,
                        ' recebe_aposvencto and segmento. The typeable line is derived from that
                        ' barcode and loses its spaces before it is written.
                        codigodebarra = dbarrecadacaos.GERACODIGODEBARRA(cedente_convenio, totalgeral_parcela, dewi("nossonumero").ToString(), dewi("vencimento").ToString(), dewi("parcela").ToString(), recebe_aposvencto, segmento_santander)
                        linhadigitavel = dbarrecadacaos.LinhaDigitavel(codigodebarra)
                        num_controle = dewi("nossonumero").ToString()

                        cedente = cedente_convenio
                        codigodebarra = codigodebarra

                        linhadigitavel = Replace(linhadigitavel, " ", "")
                        nosso_numero = num_controle
                        ' nosso_numero is nossonumero right-aligned in 20. This path never sets
                        ' digito_nossonumero, so the check digit field is written as one space.
                        nosso_numero = nosso_numero.PadLeft(20, " ")


                        ' For banco "001", BuscaUrlPix looks up a Pix code in tb_pix_controle
                        ' first. If nothing is found, the url_qrcode stored in tb_retorno_remessa
                        ' for the same nossonumero is used. If both are empty, the Pix field is
                        ' 255 blanks.
                        If banco = "001" Then
                            mensagem_blt = BuscaUrlPix(banco, dewi("nossonumero"), dewi("vencimento"), totalgeral_parcela, dewi("sistema"), dewi("seqsistema"), dewi("ano"), dewi("mes"), dewi("parcela"))
                            If mensagem_blt = "" Then
                                Dim dts As New DataSet
                                ' nossonumero_bw is cast to bigint so that leading zeros in the
                                ' stored value do not stop a match. The varchar parameter is also
                                ' converted to bigint for the comparison.
                                Dim adps As New SqlClient.SqlDataAdapter("Select url_qrcode from tb_retorno_remessa where CAST(nossonumero_bw as bigint) = @nossonumero", conn)
                                adps.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.VarChar, 50).Value = dewi("nossonumero").ToString()
                                adps.Fill(dts)
                                If dts.Tables(0).Rows.Count > 0 Then
                                    Dim rowpx As DataRow = dts.Tables(0).Rows(0)
                                    If Not IsDBNull(rowpx("url_qrcode")) Then
                                        mensagem_blt = rowpx("url_qrcode").ToString()
                                    End If
                                End If
                            End If
                        End If

                    End If
                    ' Branches are picked by banco and the exact tipo text of the collection type.
                    ' Because banco, tipo and carteira come from one row, at most one branch runs
                    ' for the whole file. If none matches, the instalment fields keep their
                    ' initial values: a blank control number and codes, and a zero amount.
                    If banco = "033" And tipo_cobranca = "Cob. Sem Registro Santander" Then

                        totalgeral_parcela = dewi("valor").ToString()
                        If wcontrole_nossonumero > 0 And dewi("parcela") = 0 Then
                            If totalgeral_com_desconto <> 0 Then
                                totalgeral_parcela = totalgeral_parcela - totalgeral_com_desconto
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                                totalgeral_parcela = totalgeral_parcela + totalgeral_com_desconto
                            Else
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                            End If
                        End If
                        ' The generator takes agency, agreement, nossonumero, discounted amount
                        ' and due date. The control number printed is nossonumero, a space and the
                        ' returned check digit; the digit is also written in its own one-character
                        ' field.
                        arraybarra = dbbar033_santander.GERARBOLETO(agencia, cedente_convenio, dewi("nossonumero").ToString(), totalgeral_parcela, dewi("vencimento").ToString())

                        num_controle = dewi("nossonumero").ToString()

                        num_controle = num_controle & " " & arraybarra(2).ToString()
                        digito_nossonumero = arraybarra(2).ToString()
                        cedente = agencia & " / " & cedente_convenio
                        codigodebarra = arraybarra(0).ToString()
                        linhadigitavel = arraybarra(1).ToString()
                        nosso_numero = num_controle
                        nosso_numero = nosso_numero.PadLeft(20, " ")

                    End If


                    'Santander Registro 240 Posições

                    If banco = "033" And tipo_cobranca = "Cobrança 240 Posições" Then
                        totalgeral_parcela = dewi("valor").ToString()
                        If wcontrole_nossonumero > 0 And dewi("parcela") = 0 Then
                            If totalgeral_com_desconto <> 0 Then
                                totalgeral_parcela = totalgeral_parcela - totalgeral_com_desconto
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                                totalgeral_parcela = totalgeral_parcela + totalgeral_com_desconto
                            Else
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                            End If
                        End If
                        ' Same handling as the branch above, with the 240-position generator: the
                        ' control number is nossonumero, a space and the check digit.
                        arraybarra = dbbar033_240.GERARBOLETO(agencia, cedente_convenio, dewi("nossonumero").ToString(), totalgeral_parcela, dewi("vencimento").ToString())

                        num_controle = dewi("nossonumero").ToString()

                        num_controle = num_controle & " " & arraybarra(2).ToString()
                        digito_nossonumero = arraybarra(2).ToString()
                        cedente = agencia & " / " & cedente_convenio
                        codigodebarra = arraybarra(0).ToString()
                        linhadigitavel = arraybarra(1).ToString()
                        nosso_numero = num_controle
                        nosso_numero = nosso_numero.PadLeft(20, " ")
                    End If


                    'Santander Registro 240 Posições

                    If banco = "033" And tipo_cobranca = "Cob. Reg. 240 Posições Santander" Then
                        totalgeral_parcela = dewi("valor").ToString()
                        If wcontrole_nossonumero > 0 And dewi("parcela") = 0 Then
                            If totalgeral_com_desconto <> 0 Then
                                totalgeral_parcela = totalgeral_parcela - totalgeral_com_desconto
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                                totalgeral_parcela = totalgeral_parcela + totalgeral_com_desconto
                            Else
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                            End If
                        End If
                        ' Same pattern with the registered 240-position generator. This is the
                        ' type for which a missing CPF or CNPJ raises the warning on the B line.
                        arraybarra = dbbar033_240Reg.GERARBOLETO(agencia, cedente_convenio, dewi("nossonumero").ToString(), totalgeral_parcela, dewi("vencimento").ToString())

                        num_controle = dewi("nossonumero").ToString()

                        num_controle = num_controle & " " & arraybarra(2).ToString()
                        digito_nossonumero = arraybarra(2).ToString()
                        cedente = agencia & " / " & cedente_convenio
                        codigodebarra = arraybarra(0).ToString()
                        linhadigitavel = arraybarra(1).ToString()
                        nosso_numero = num_controle
                        nosso_numero = nosso_numero.PadLeft(20, " ")

                    End If

                    'Santander Sem Registro
                    If banco = "033" And tipo_cobranca = "Cobrança Sem Registro" Then
                        totalgeral_parcela = dewi("valor").ToString()
                        If wcontrole_nossonumero > 0 And dewi("parcela") = 0 Then
                            If totalgeral_com_desconto <> 0 Then
                                totalgeral_parcela = totalgeral_parcela - totalgeral_com_desconto
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                                totalgeral_parcela = totalgeral_parcela + totalgeral_com_desconto
                            Else
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                            End If
                        End If
                        ' This generator also takes carteira, and its arguments come in a
                        ' different order: nossonumero, amount, due date, agency, agreement,
                        ' carteira. The check digit is joined with a hyphen instead of a space, so
                        ' nossonumero 123 and digit 4 give "123-4".
                        arraybarra = dbbar033semregistro.GerarBoleto(dewi("nossonumero").ToString(), totalgeral_parcela, dewi("vencimento").ToString(), agencia, cedente_convenio, carteira)

                        num_controle = dewi("nossonumero").ToString()

                        num_controle = num_controle & "-" & arraybarra(2).ToString()
                        digito_nossonumero = arraybarra(2).ToString()
                        cedente = agencia & " / " & cedente_convenio
                        codigodebarra = arraybarra(0).ToString()
                        linhadigitavel = arraybarra(1).ToString()
                        nosso_numero = num_controle
                        nosso_numero = nosso_numero.PadLeft(20, " ")

                    End If
                    '-------------------------------------------------------------------------
                    'BRASIL Sem Registro
                    If banco = "001" And (tipo_cobranca = "Cobrança Sem Registro" Or tipo_cobranca = "Cob. Simples Com Registro 17/19") Then
                        totalgeral_parcela = dewi("valor").ToString()
                        If wcontrole_nossonumero > 0 And dewi("parcela") = 0 Then
                            If totalgeral_com_desconto <> 0 Then
                                totalgeral_parcela = totalgeral_parcela - totalgeral_com_desconto
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                                totalgeral_parcela = totalgeral_parcela + totalgeral_com_desconto
                            Else
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                            End If
                        End If
                        ' This branch serves both tipos named in its condition. The control number
                        ' is the agreement followed by nossonumero zero-padded to 10, so agreement
                        ' 1234567 and nossonumero 42 give 12345670000000042. Anything past 20
                        ' characters is cut from the end by the field formatting below. Item 2 of
                        ' the generator's list is not read here, so no check digit is set.
                        arraybarra = dbbarbbsemregistro.GerarBoleto(dewi("nossonumero").ToString(), totalgeral_parcela, dewi("vencimento").ToString(), cedente_convenio, carteira)

                        num_controle = dewi("nossonumero").ToString()
                        num_controle = num_controle.PadLeft(10, "0")
                        num_controle = cedente_convenio & num_controle


                        cedente = agencia & " / " & cedente_convenio
                        codigodebarra = arraybarra(0).ToString()
                        linhadigitavel = arraybarra(1).ToString()
                        nosso_numero = num_controle
                        ' The Pix lookup is the same as in the "Arrecadação" branch: BuscaUrlPix
                        ' first, then tb_retorno_remessa by nossonumero.
                        If banco = "001" Then
                            mensagem_blt = BuscaUrlPix(banco, dewi("nossonumero"), dewi("vencimento"), totalgeral_parcela, dewi("sistema"), dewi("seqsistema"), dewi("ano"), dewi("mes"), dewi("parcela"))
                            If mensagem_blt = "" Then
                                Dim dts As New DataSet
                                Dim adps As New SqlClient.SqlDataAdapter("Select url_qrcode from tb_retorno_remessa where CAST(nossonumero_bw as bigint) = @nossonumero", conn)
                                adps.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.VarChar, 50).Value = dewi("nossonumero").ToString()
                                adps.Fill(dts)
                                If dts.Tables(0).Rows.Count > 0 Then
                                    Dim rowpx As DataRow = dts.Tables(0).Rows(0)
                                    If Not IsDBNull(rowpx("url_qrcode")) Then
                                        mensagem_blt = rowpx("url_qrcode").ToString()
                                    End If
                                End If
                            End If
                        End If

                    End If
                    '-------------------------------------------------------------------------
                    'CAIXA FEDERAL 240 Posições
                    If banco = "104" And tipo_cobranca = "Cobrança 240 Posições" And carteira = "RG" Then
                        totalgeral_parcela = dewi("valor").ToString()
                        If wcontrole_nossonumero > 0 And dewi("parcela") = 0 Then
                            If totalgeral_com_desconto <> 0 Then
                                totalgeral_parcela = totalgeral_parcela - totalgeral_com_desconto
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                                totalgeral_parcela = totalgeral_parcela + totalgeral_com_desconto
                            Else
                                totalgeral_parcela = totalgeral_parcela - Math.Round(((totalgeral_parcela / 100) * wcontrole_nossonumero), 2)
                            End If
                        End If
                        Dim mynossonumero = dewi("nossonumero").ToString()
                        arraybarra = dbbarCaixaFederalRegistro.MontarBarra(agencia, cedente_convenio, mynossonumero, totalgeral_parcela, dewi("vencimento").ToString())
                        vencimento = dewi("vencimento")
                        num_controle = arraybarra(2).ToString()
                        cedente = Mid(agencia, 1, 4) & "/" & Mid(cedente_convenio, 1, 6) & "-" & Mid(cedente_convenio, 7, 1)
                        codigodebarra = arraybarra(0).ToString()
                        linhadigitavel = arraybarra(1).ToString()
                        nosso_numero = num_controle
                    End If

                    ' Whichever branch built it, the control number is right-aligned in 20 and cut
                    ' to its first 20 characters.
                    linhaarq_detalhe = linhaarq_detalhe & Mid(nosso_numero.PadLeft(20, " "), 1, 20)

                    ' PadLeft(1) never shortens, so a check digit longer than one character widens
                    ' the line and trips the 705 check; an empty digit becomes one space.
                    linhaarq_detalhe = linhaarq_detalhe & digito_nossonumero.PadLeft(1, " ")

                    ' The amount is written without its decimal separator. With a comma-decimal
                    ' culture, 900,50 becomes 90050 and then 000000000000090050. This depends on
                    ' the current culture using a comma, and the number of digits after the
                    ' separator is whatever the Decimal prints.
                    linhaarq_detalhe = linhaarq_detalhe & Mid(Replace(totalgeral_parcela, ",", "").PadLeft(18, "0"), 1, 18)
                    ' CDate turns the due date back into a Date, and Replace formats it through
                    ' the current culture's short date. With dd/MM/yyyy the slashes drop out,
                    ' giving the eight digits ddMMyyyy.
                    linhaarq_detalhe = linhaarq_detalhe & Replace(CDate(dewi("vencimento").ToString()), "/", "")
                    linhaarq_detalhe = linhaarq_detalhe & Space(8)
                    ' parcela 0 takes the TxtMensagemUnica text and the numbered instalments take
                    ' TxtMensagemParcelas. Both are read from the form at this moment and fitted
                    ' to 80 characters.
                    If dewi("parcela") = 0 Then
                        linhaarq_detalhe = linhaarq_detalhe & Mid(FrmImpressaoArq.TxtMensagemUnica.Text.PadRight(80, " "), 1, 80)
                    Else
                        linhaarq_detalhe = linhaarq_detalhe & Mid(FrmImpressaoArq.TxtMensagemParcelas.Text.PadRight(80, " "), 1, 80)
                    End If
                    linhaarq_detalhe = linhaarq_detalhe & Mid(codigodebarra.PadRight(44, " "), 1, 44)

                    linhaarq_detalhe = linhaarq_detalhe & Mid(linhadigitavel.PadRight(54, " "), 1, 54)

                    ' The Pix code is padded to 255 but not cut, so a longer code widens the line
                    ' past 705.
                    mensagem_blt = mensagem_blt.PadRight(255, " ")

                    linhaarq_detalhe = linhaarq_detalhe & mensagem_blt
                    linhaarq_detalhe = linhaarq_detalhe & Space(191)
                    linhaarq_detalhe = linhaarq_detalhe & "C"

                    ' As with the other line types, a wrong length only shows a message naming the
                    ' seqsistema; the line is still written.
                    If Len(linhaarq_detalhe) <> 705 Then
                        MsgBox("Erro na Geração da Linha tipo C, cadastro: " & dewi("seqsistema"))
                    End If
                    sw.WriteLine(linhaarq_detalhe)
                    num_linha = CInt(num_linha) + 1
                    ' DoEvents lets the window process pending messages between instalment lines,
                    ' so the form keeps repainting during a long run.
                    My.Application.DoEvents()
                Next

            Next
            ' Closing the writer flushes the buffered text to the file; only then is the success
            ' message built.
            End Using
            arquivo_gerado = saveFileDialog1.FileName & " gerado com sucesso!"
        End If
        Return arquivo_gerado
    End Function
    ''' <summary>
    ''' Builds the 1267-character body of a B line from the cadastro's tb_cadastro_iptu row for the
    ''' exercise. Text fields are padded right with spaces and cut. Numeric fields lose the comma
    ''' and are zero-padded left to 18. Null columns become blanks or zeros of the same width, so
    ''' every field keeps its position. Trace: 930 characters of fields, 336 from TaxasIptu and the
    ''' closing "B" make 1267.
    ''' </summary>
    Public Function DadosIptu(exercicio As Integer, cadastro As Double)
        Dim endereco As String = ""
        Dim linha As String = ""
        Dim aliquota As New ArrayList
        Dim codigo_iss_tll As Double = 1

        Dim dsi As New DataSet
        Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        adp.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        adp.Fill(dsi)
        ' A cadastro with no row for the exercise makes Rows(0) throw out through GerarArquivo,
        ' which stops the file partway.
        Dim row As DataRow = dsi.Tables(0).Rows(0)


        endereco = ""
        ' The cadastro is zero-padded to 15 digits, the same width seqsistema has on the C lines.
        linha = Mid(row("cadastro").ToString().PadLeft(15, "0"), 1, 15)
        If Not IsDBNull(row("quadra")) Then
            linha = linha & Mid(row("quadra").ToString().PadRight(8, " "), 1, 8)
        Else
            linha = linha & Space(8)
        End If
        If Not IsDBNull(row("lote_inscricao")) Then
            linha = linha & Mid(row("lote_inscricao").ToString().PadRight(20, " "), 1, 20)
        Else
            linha = linha & Space(20)
        End If
        ' Two consecutive 50-character fields carry the name BuscaContribuinte returns for
        ' contribuinte, and the compromissario text follows in a third.
        If Not IsDBNull(row("contribuinte")) Then
            linha = linha & Mid(BuscaContribuinte(row("contribuinte")).ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        If Not IsDBNull(row("contribuinte")) Then
            linha = linha & Mid(BuscaContribuinte(row("contribuinte")).ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        If Not IsDBNull(row("compromissario")) Then
            linha = linha & Mid(row("compromissario").ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        'COMEÇA ENDEREÇO
        If Not IsDBNull(row("endereco_entrega")) Then
            endereco = row("endereco_entrega")
            If Not IsDBNull(row("numero_entrega")) Then
                endereco = endereco & ", N.º " & row("numero_entrega")
            End If
            linha = linha & Mid(endereco.PadRight(60, " "), 1, 60)
        Else
            linha = linha & Space(60)
        End If

        endereco = ""
        If Not IsDBNull(row("complemento_entrega")) Then
            linha = linha & Mid(row("complemento_entrega").ToString().PadRight(30, " "), 1, 30)
        Else
            linha = linha & Space(30)
        End If
        If Not IsDBNull(row("bairro_entrega")) Then
            linha = linha & Mid(row("bairro_entrega").ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        If Not IsDBNull(row("cidade_entrega")) Then
            linha = linha & Mid(BuscaCidade(row("cidade_entrega")).ToString().PadRight(30, " "), 1, 30)
        Else
            linha = linha & Space(30)
        End If
        If Not IsDBNull(row("uf_entrega")) Then
            linha = linha & Mid(BuscaEstado(row("uf_entrega")).ToString().PadRight(2, " "), 1, 2)
        Else
            linha = linha & Space(2)
        End If
        If Not IsDBNull(row("cep_entrega")) Then
            linha = linha & Mid(row("cep_entrega").ToString().PadRight(9, " "), 1, 9)
        Else
            linha = linha & Space(9)
        End If

        ' For the property address, BuscaLogradouro turns codigo_logradouro into the street name,
        ' and the number is appended like the delivery number. Complement and neighbourhood use
        ' the same widths as the delivery block.
        If Not IsDBNull(row("codigo_logradouro")) Then
            endereco = BuscaLogradouro(row("codigo_logradouro"))
            If Not IsDBNull(row("numero")) Then
                endereco = endereco & ", N.º " & row("numero")
            End If
            linha = linha & Mid(endereco.PadRight(60, " "), 1, 60)
        Else
            linha = linha & Space(60)
        End If

        If Not IsDBNull(row("complemento")) Then
            linha = linha & Mid(row("complemento").ToString().PadRight(30, " "), 1, 30)
        Else
            linha = linha & Space(30)
        End If
        If Not IsDBNull(row("bairro")) Then
            linha = linha & Mid(row("bairro").ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        ' terreno and edificacao are written as 18-digit strings without the separator; their
        ' values are reused below as divisors for the per-square-metre fields.
        If Not IsDBNull(row("terreno")) Then
            linha = linha & Mid(Replace(row("terreno"), ",", "").ToString().PadLeft(18, "0"), 1, 18)
        Else
            linha = linha & "000000000000000000"
        End If
        If Not IsDBNull(row("edificacao")) Then
            linha = linha & Mid(Replace(row("edificacao"), ",", "").ToString().PadLeft(18, "0"), 1, 18)
        Else
            linha = linha & "000000000000000000"
        End If
        ' Two 3-digit fields follow, both filled from codigo_setor; DadosIssTlf writes 000 in
        ' each.
        If Not IsDBNull(row("codigo_setor")) Then
            linha = linha & Mid(row("codigo_setor").ToString().PadLeft(3, "0"), 1, 3)
        Else
            linha = linha & "000"
        End If
        If Not IsDBNull(row("codigo_setor")) Then
            linha = linha & Mid(row("codigo_setor").ToString().PadLeft(3, "0"), 1, 3)
        Else
            linha = linha & "000"
        End If
        'valor venal por m2 terreno, SE tiver valor no campo valor venal territorial é porque é Grade e deverá ser Preenchido. Não existindo ficará Zerado o campo ( Não buscar do Itens_IPTU.
        If Not IsDBNull(row("valor_venal_territorial")) Then
            ' Both values must be positive, which also keeps the division from running on a zero
            ' area. valor_venal_territorial is divided by terreno and rounded to 2 places, so
            ' 50000 over 300 gives 166.67, written as 000000000000016667.
            If row("valor_venal_territorial") > 0 AndAlso Not IsDBNull(row("terreno")) AndAlso row("terreno") > 0 Then
                linha = linha & Mid(Replace(Math.Round(row("valor_venal_territorial") / row("terreno"), 2), ",", "").ToString().PadLeft(18, "0"), 1, 18)
            Else
                linha = linha & "000000000000000000"
            End If
        Else
            linha = linha & "000000000000000000"
        End If
        If Not IsDBNull(row("valor_venal_predial")) Then
            If Not IsDBNull(row("edificacao")) Then
                ' The building's per-square-metre value is valor_venal_predial over edificacao,
                ' rounded the same way. It is zeros when either value is null or not positive.
                If row("valor_venal_predial") > 0 And row("edificacao") > 0 Then
                    linha = linha & Mid(Replace(Math.Round(row("valor_venal_predial") / row("edificacao"), 2), ",", "").ToString().PadLeft(18, "0"), 1, 18)
                Else
                    linha = linha & "000000000000000000"
                End If
            Else
                linha = linha & "000000000000000000"
            End If
        Else
            linha = linha & "000000000000000000"
        End If
        ' BuscaAliquota supplies the rate: item 1 when the building value is positive, item 0
        ' otherwise. After the separator is removed the field keeps only the first two characters,
        ' so a rate printed as 1,50 becomes 150 and is written as 15.
        aliquota = BuscaAliquota(exercicio)
        If Not IsDBNull(row("valor_venal_predial")) Then
            If row("valor_venal_predial") > 0 Then
                linha = linha & Mid(Replace(aliquota(1), ",", "").ToString().PadLeft(2, "0"), 1, 2)
            Else
                linha = linha & Mid(Replace(aliquota(0), ",", "").ToString().PadLeft(2, "0"), 1, 2)
            End If
        Else
            linha = linha & Mid(Replace(aliquota(0), ",", "").ToString().PadLeft(2, "0"), 1, 2)
        End If
        'CALCULO ALIQUOTA
        'Os campos mensagem1 e mensagen 2 estão sendo ignorados na emissão do IPTU.

        If Not IsDBNull(row("valor_venal_territorial")) Then
            ' The land value and the building value each take 18 digits, with zeros when null.
            linha = linha & Mid(Replace(row("valor_venal_territorial"), ",", "").ToString().PadLeft(18, "0"), 1, 18)
        Else
            linha = linha & "000000000000000000"
        End If
        If Not IsDBNull(row("valor_venal_predial")) Then
            linha = linha & Mid(Replace(row("valor_venal_predial"), ",", "").ToString().PadLeft(18, "0"), 1, 18)
        Else
            linha = linha & "000000000000000000"
        End If
        ' The total is land plus building when the building value exists. When it is null, the
        ' total is the land value alone, or zeros if that is null too.
        If Not IsDBNull(row("valor_venal_predial")) Then
            If Not IsDBNull(row("valor_venal_territorial")) Then
                linha = linha & Mid(Replace(row("valor_venal_territorial") + row("valor_venal_predial"), ",", "").ToString().PadLeft(18, "0"), 1, 18)
            Else
                linha = linha & Mid(Replace(row("valor_venal_predial"), ",", "").ToString().PadLeft(18, "0"), 1, 18)
            End If
        Else
            If Not IsDBNull(row("valor_venal_territorial")) Then
                linha = linha & Mid(Replace(row("valor_venal_territorial"), ",", "").ToString().PadLeft(18, "0"), 1, 18)
            Else
                linha = linha & "000000000000000000"
            End If
        End If
        ' The amount is the sum ValorTotalIptu returns for the cadastro. It is followed by 13
        ' zeros and codigo_iss_tll, which is always 1 here and is written as 000001.
        linha = linha & Mid(Replace(ValorTotalIptu(exercicio, cadastro), ",", "").ToString().PadLeft(18, "0"), 1, 18)
        linha = linha & "0000000000000"
        linha = linha & codigo_iss_tll.ToString().PadLeft(6, "0")
        'Desconto IPTUou TSU
        If Not IsDBNull(row("desconto_iptu")) Then
            ' The flag is "S" when desconto_iptu or desconto_tsu is positive. It is "N" otherwise,
            ' and also when desconto_iptu is null.
            If row("desconto_iptu") > 0 OrElse (Not IsDBNull(row("desconto_tsu")) AndAlso row("desconto_tsu") > 0) Then
                linha = linha & "S"
            Else
                linha = linha & "N"
            End If
        Else
            linha = linha & "N"
        End If

        ' codigo_setor appears again as 30-character text, then testada_imovel (18), inscricao
        ' (30) and edificacao_unidade (18). DadosIssTlf puts blanks, zeros, blanks and area_predio
        ' in these same positions.
        If Not IsDBNull(row("codigo_setor")) Then
            linha = linha & Mid(row("codigo_setor").ToString().PadRight(30, " "), 1, 30)
        Else
            linha = linha & Space(30)
        End If

        If Not IsDBNull(row("testada_imovel")) Then
            linha = linha & Mid(Replace(row("testada_imovel"), ",", "").ToString().PadLeft(18, "0"), 1, 18)
        Else
            linha = linha & "000000000000000000"
        End If
        If Not IsDBNull(row("inscricao")) Then
            linha = linha & Mid(row("inscricao").ToString().PadRight(30, " "), 1, 30)
        Else
            linha = linha & Space(30)
        End If

        If Not IsDBNull(row("edificacao_unidade")) Then
            linha = linha & Mid(Replace(row("edificacao_unidade"), ",", "").ToString().PadLeft(18, "0"), 1, 18)
        Else
            linha = linha & "000000000000000000"
        End If
        ' DadosIssTlf fills these 8, 30, 30 and 80 character slots with the opening date,
        ' inscr_municipal, cpfcnpj and atividade_principal. Here they stay blank, which keeps both
        ' builders on one layout.
        linha = linha & Space(8)
        linha = linha & Space(30)
        linha = linha & Space(30)
        linha = linha & Space(80)
        ' The seven 48-character tax slots come next, then the closing "B". That "B" ends up
        ' before the flag, document and city block that GerarArquivo appends.
        linha = linha & TaxasIptu(exercicio, cadastro)
        linha = linha & "B"
        Return linha
    End Function
    ''' <summary>
    ''' Returns the 200-character tail that sistema 2 B lines get: city name, state abbreviation,
    ''' neighbourhood and CEP of the tb_cadastro_iptu row, each padded or cut to 50. The LEFT JOINs
    ''' keep the row when the city or state id has no match, and those fields then become blanks.
    ''' The block has no closing marker.
    ''' </summary>
    Public Function DadosIptuCidade(exercicio As Integer, cadastro As Double)
        Dim endereco As String = ""
        Dim linha As String = ""
        Dim aliquota As New ArrayList
        Dim codigo_iss_tll As Double = 1

        Dim dsi As New DataSet
        Dim adp As New SqlClient.SqlDataAdapter("Select dbo.tb_cadastro_iptu.cadastro, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla, dbo.tb_cadastro_iptu.cep, dbo.tb_cadastro_iptu.bairro from tb_cadastro_iptu LEFT JOIN dbo.tb_cidades ON dbo.tb_cadastro_iptu.cidade = dbo.tb_cidades.CidadeID LEFT JOIN dbo.tb_estados ON dbo.tb_cadastro_iptu.uf = dbo.tb_estados.EstadoID where exercicio = @exercicio and cadastro = @cadastro", conn)
        adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        adp.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        adp.Fill(dsi)
        ' As in DadosIptu, a cadastro without a row for the exercise makes Rows(0) throw.
        Dim row As DataRow = dsi.Tables(0).Rows(0)


        endereco = ""
        If Not IsDBNull(row("CidNome")) Then
            linha = linha & Mid(row("CidNome").ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        If Not IsDBNull(row("EstadoSigla")) Then
            linha = linha & Mid(row("EstadoSigla").ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        If Not IsDBNull(row("bairro")) Then
            linha = linha & Mid(row("bairro").ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        If Not IsDBNull(row("cep")) Then
            linha = linha & Mid(row("cep").ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If


        linha = linha


        Return linha
    End Function
    ''' <summary>
    ''' Builds the B line body for sistema 3 and 4 from tb_cadastro_fiscal in exactly the layout of
    ''' DadosIptu, so it is also 1267 characters. Property-only fields are written as blanks or
    ''' zeros. The row is found by cadastro alone, while the amount and the taxes are filtered by
    ''' exercise and sistema as well.
    ''' </summary>
    Public Function DadosIssTlf(exercicio As Integer, cadastro As Double, sistema As Integer)
        Dim endereco As String = ""
        Dim linha As String = ""
        Dim aliquota As New ArrayList
        Dim codigo_iss_tll As Double = 1

        Dim dsi As New DataSet
        Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
        adp.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        adp.Fill(dsi)
        Dim row As DataRow = dsi.Tables(0).Rows(0)


        endereco = ""
        ' The cadastro takes 15 digits, then 8 and 20 blanks stand where DadosIptu writes quadra
        ' and lote_inscricao.
        linha = Mid(row("cadastro").ToString().PadLeft(15, "0"), 1, 15)
        linha = linha & Space(8)
        linha = linha & Space(20)
        If Not IsDBNull(row("contribuinte")) Then
            linha = linha & Mid(BuscaContribuinte(row("contribuinte")).ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        ' razaosocial and nomefantasia take the slots that DadosIptu uses for its second name
        ' field and the compromissario.
        If Not IsDBNull(row("razaosocial")) Then
            linha = linha & Mid(row("razaosocial").ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        ' CR LF pairs are removed so that the trade name cannot split the fixed-width record
        ' across two lines of the text file.
        If Not IsDBNull(row("nomefantasia")) Then
            'Deu pau na exportação com quebra de linha e retorno de carro no nome fantasia.
            linha = linha & Mid(row("nomefantasia").Replace(vbCrLf, "").ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If

        'COMEÇA ENDEREÇO
        If Not IsDBNull(row("endereco_entrega")) Then
            ' The delivery block follows DadosIptu's widths and lookups, so both builders keep the
            ' same field positions.
            endereco = row("endereco_entrega")
            If Not IsDBNull(row("numero_entrega")) Then
                endereco = endereco & ", N.º " & row("numero_entrega")
            End If
            linha = linha & Mid(endereco.PadRight(60, " "), 1, 60)
        Else
            linha = linha & Space(60)
        End If

        endereco = ""
        If Not IsDBNull(row("complemento_entrega")) Then
            linha = linha & Mid(row("complemento_entrega").ToString().PadRight(30, " "), 1, 30)
        Else
            linha = linha & Space(30)
        End If
        If Not IsDBNull(row("bairro_entrega")) Then
            linha = linha & Mid(row("bairro_entrega").ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        If Not IsDBNull(row("cidade_entrega")) Then
            linha = linha & Mid(BuscaCidade(row("cidade_entrega")).ToString().PadRight(30, " "), 1, 30)
        Else
            linha = linha & Space(30)
        End If
        If Not IsDBNull(row("uf_entrega")) Then
            linha = linha & Mid(BuscaEstado(row("uf_entrega")).ToString().PadRight(2, " "), 1, 2)
        Else
            linha = linha & Space(2)
        End If
        If Not IsDBNull(row("cep_entrega")) Then
            linha = linha & Mid(row("cep_entrega").ToString().PadRight(9, " "), 1, 9)
        Else
            linha = linha & Space(9)
        End If

        ' The business street comes from BuscaLogradouro on the logradouro column, with the number
        ' appended like the delivery number.
        If Not IsDBNull(row("logradouro")) Then
            endereco = BuscaLogradouro(row("logradouro"))
            If Not IsDBNull(row("numero")) Then
                endereco = endereco & ", N.º " & row("numero")
            End If
            linha = linha & Mid(endereco.PadRight(60, " "), 1, 60)
        Else
            linha = linha & Space(60)
        End If

        If Not IsDBNull(row("complemento")) Then
            linha = linha & Mid(row("complemento").ToString().PadRight(30, " "), 1, 30)
        Else
            linha = linha & Space(30)
        End If
        If Not IsDBNull(row("bairro")) Then
            linha = linha & Mid(row("bairro").ToString().PadRight(50, " "), 1, 50)
        Else
            linha = linha & Space(50)
        End If
        'terreno
        linha = linha & "000000000000000000"
        'edificacao
        If Not IsDBNull(row("AREA_PREDIO")) Then
            ' AREA_PREDIO goes into the edificacao slot here and again, further on, into the slot
            ' DadosIptu uses for edificacao_unidade.
            linha = linha & Mid(Replace(row("AREA_PREDIO"), ",", "").ToString().PadLeft(18, "0"), 1, 18)
        Else
            linha = linha & "000000000000000000"
        End If
        'codigo setor
        linha = linha & "000"
        'codigo quadra
        linha = linha & "000"
        'valor venal m2 territorial
        linha = linha & "000000000000000000"
        'valor venal m2 predial
        linha = linha & "000000000000000000"
        'aliquota
        linha = linha & "00"
        'valor venal terreno
        linha = linha & "000000000000000000"
        'valor venal edificado
        linha = linha & "000000000000000000"
        'valor venal 
        linha = linha & "000000000000000000"
        ' ValorTotalIssTll supplies the total for the same exercise, sistema and cadastro. Then
        ' come the same 13 zeros and 000001 code as in DadosIptu, and a discount flag fixed at
        ' "N".
        linha = linha & Mid(Replace(ValorTotalIssTll(exercicio, sistema, cadastro), ",", "").ToString().PadLeft(18, "0"), 1, 18)
        linha = linha & "0000000000000"
        linha = linha & codigo_iss_tll.ToString().PadLeft(6, "0")
        'Desconto IPTUou TSU
        linha = linha & "N"

        linha = linha & Space(30)
        linha = linha & "000000000000000000"
        linha = linha & Space(30)
        'area_predio

        If Not IsDBNull(row("area_predio")) Then
            linha = linha & Mid(Replace(row("area_predio"), ",", "").ToString().PadLeft(18, "0"), 1, 18)
        Else
            linha = linha & "000000000000000000"
        End If

        'TLL Zoneamento (Data da Abertura do Alvará) 
        'Preencher com a data da abertura do alvará/190

        If Not IsDBNull(row("data_abertura")) Then
            ' The opening date is written with an explicit ddMMyyyy format, so its layout does not
            ' follow the culture's short date pattern; a null date writes 8 blanks.
            Dim dtAlvaraAbertura As DateTime = row("data_abertura")
            linha = linha & (dtAlvaraAbertura.ToString("ddMMyyyy"))
        Else
            linha = linha & Space(8)
        End If


        If Not IsDBNull(row("inscr_municipal")) Then
            linha = linha & Mid(row("inscr_municipal").ToString().PadRight(30, " "), 1, 30)
        Else
            linha = linha & Space(30)
        End If
        ' cpfcnpj is written as stored, 30 characters wide, apart from the trimmed 14-character
        ' document that GerarArquivo appends after the flag.
        If Not IsDBNull(row("cpfcnpj")) Then
            linha = linha & Mid(row("cpfcnpj").ToString().PadRight(30, " "), 1, 30)
        Else
            linha = linha & Space(30)
        End If
        If Not IsDBNull(row("atividade_principal")) Then
            linha = linha & Mid(row("atividade_principal").ToString().PadRight(80, " "), 1, 80)
        Else
            linha = linha & Space(80)
        End If

        ' The taxes and the closing "B" follow, as in DadosIptu.
        linha = linha & TaxasIssTll(exercicio, cadastro, sistema)
        linha = linha & "B"

        Return linha
    End Function
    ''' <summary>
    ''' Formats the cadastro's tax items for the exercise as seven fixed slots, each a 30-character
    ''' "tributo-descricao" label plus an 18-digit value, 336 characters in all. Rows come from
    ''' tb_calculo_iptu joined to tb_tributos for sistema 2, without rows that have data_exclusao,
    ''' ordered by tributo.
    ''' </summary>
    Public Function TaxasIptu(exercicio As Integer, cadastro As Double)
        Dim linha As String = ""
        Dim nome1 As String = ""
        Dim nome2 As String = ""
        Dim nome3 As String = ""
        Dim nome4 As String = ""
        Dim nome5 As String = ""
        Dim nome6 As String = ""
        Dim nome7 As String = ""
        Dim valor1 As Decimal = 0
        Dim valor2 As Decimal = 0
        Dim valor3 As Decimal = 0
        Dim valor4 As Decimal = 0
        Dim valor5 As Decimal = 0
        Dim valor6 As Decimal = 0
        Dim valor7 As Decimal = 0
        'calculo
        Dim dseti As New DataSet
        Dim adpti As New SqlClient.SqlDataAdapter("SELECT dbo.tb_calculo_iptu.tributo,dbo.tb_tributos.descricao,dbo.tb_calculo_iptu.valor FROM dbo.tb_calculo_iptu INNER JOIN dbo.tb_tributos ON dbo.tb_calculo_iptu.exercicio = dbo.tb_tributos.exercicio AND dbo.tb_calculo_iptu.tributo = dbo.tb_tributos.tributo where dbo.tb_tributos.sistema=2 and dbo.tb_calculo_iptu.exercicio=@exercicio and dbo.tb_calculo_iptu.cadastro = @cadastro and dbo.tb_calculo_iptu.data_exclusao is null order by tributo", conn)
        adpti.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        adpti.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        adpti.Fill(dseti)

        ' Each row with a positive valor fills the first empty slot. Zero or negative rows are
        ' skipped, and rows beyond the seventh are dropped. Values 0, 10.00 and 20.00 fill slots 1
        ' and 2 with the second and third rows. Unfilled slots are written as 30 blanks and 18
        ' zeros, since a zero Decimal prints as 0.
        For Each dr As DataRow In dseti.Tables(0).Rows
            If dr("valor") > 0 Then
                If nome1 = "" Then
                    nome1 = dr("tributo") & "-" & dr("descricao")
                    valor1 = dr("valor")
                Else
                    If nome2 = "" Then
                        nome2 = dr("tributo") & "-" & dr("descricao")
                        valor2 = dr("valor")
                    Else
                        If nome3 = "" Then
                            nome3 = dr("tributo") & "-" & dr("descricao")
                            valor3 = dr("valor")
                        Else
                            If nome4 = "" Then
                                nome4 = dr("tributo") & "-" & dr("descricao")
                                valor4 = dr("valor")
                            Else
                                If nome5 = "" Then
                                    nome5 = dr("tributo") & "-" & dr("descricao")
                                    valor5 = dr("valor")
                                Else
                                    If nome6 = "" Then
                                        nome6 = dr("tributo") & "-" & dr("descricao")
                                        valor6 = dr("valor")
                                    Else
                                        If nome7 = "" Then
                                            nome7 = dr("tributo") & "-" & dr("descricao")
                                            valor7 = dr("valor")
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' Values lose the decimal separator like the other amount fields, so 10,00 is written as
        ' 000000000000001000.
        linha = linha & Mid(nome1.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor1, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome2.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor2, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome3.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor3, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome4.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor4, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome5.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor5, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome6.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor6, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome7.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor7, ",", "").PadLeft(18, "0"), 1, 18)

        Return linha
    End Function
    ''' <summary>
    ''' Uses the same seven-slot format as TaxasIptu, reading tb_calculo_isstx. The join also
    ''' matches sistema, so a tributo code that exists under several sistemas takes its description
    ''' from the matching tb_tributos row.
    ''' </summary>
    Public Function TaxasIssTll(exercicio As Integer, cadastro As Double, sistema As Integer)
        Dim linha As String = ""
        Dim nome1 As String = ""
        Dim nome2 As String = ""
        Dim nome3 As String = ""
        Dim nome4 As String = ""
        Dim nome5 As String = ""
        Dim nome6 As String = ""
        Dim nome7 As String = ""
        Dim valor1 As Decimal = 0
        Dim valor2 As Decimal = 0
        Dim valor3 As Decimal = 0
        Dim valor4 As Decimal = 0
        Dim valor5 As Decimal = 0
        Dim valor6 As Decimal = 0
        Dim valor7 As Decimal = 0
        'calculo
        Dim dseti As New DataSet

        Dim adpti As New SqlClient.SqlDataAdapter("SELECT dbo.tb_calculo_isstx.tributo,dbo.tb_tributos.descricao,dbo.tb_calculo_isstx.valor FROM dbo.tb_calculo_isstx INNER JOIN dbo.tb_tributos ON dbo.tb_calculo_isstx.exercicio = dbo.tb_tributos.exercicio AND dbo.tb_calculo_isstx.tributo = dbo.tb_tributos.tributo and dbo.tb_calculo_isstx.sistema = dbo.tb_tributos.sistema where dbo.tb_tributos.sistema=@sistema and dbo.tb_calculo_isstx.exercicio=@exercicio and dbo.tb_calculo_isstx.cadastro = @cadastro and dbo.tb_calculo_isstx.data_exclusao is null order by tributo", conn)
        adpti.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        adpti.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        adpti.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        adpti.Fill(dseti)

        ' Slots fill as in TaxasIptu: positive values only, the first seven, in tributo order.
        For Each dr As DataRow In dseti.Tables(0).Rows
            If dr("valor") > 0 Then
                If nome1 = "" Then
                    nome1 = dr("tributo") & "-" & dr("descricao")
                    valor1 = dr("valor")
                Else
                    If nome2 = "" Then
                        nome2 = dr("tributo") & "-" & dr("descricao")
                        valor2 = dr("valor")
                    Else
                        If nome3 = "" Then
                            nome3 = dr("tributo") & "-" & dr("descricao")
                            valor3 = dr("valor")
                        Else
                            If nome4 = "" Then
                                nome4 = dr("tributo") & "-" & dr("descricao")
                                valor4 = dr("valor")
                            Else
                                If nome5 = "" Then
                                    nome5 = dr("tributo") & "-" & dr("descricao")
                                    valor5 = dr("valor")
                                Else
                                    If nome6 = "" Then
                                        nome6 = dr("tributo") & "-" & dr("descricao")
                                        valor6 = dr("valor")
                                    Else
                                        If nome7 = "" Then
                                            nome7 = dr("tributo") & "-" & dr("descricao")
                                            valor7 = dr("valor")
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        linha = linha & Mid(nome1.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor1, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome2.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor2, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome3.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor3, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome4.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor4, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome5.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor5, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome6.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor6, ",", "").PadLeft(18, "0"), 1, 18)

        linha = linha & Mid(nome7.PadRight(30, " "), 1, 30)
        linha = linha & Mid(Replace(valor7, ",", "").PadLeft(18, "0"), 1, 18)

        Return linha
    End Function
    ''' <summary>
    ''' Sums the cadastro's tb_calculo_iptu values for the exercise, skipping rows with
    ''' data_exclusao. With no rows SUM yields NULL, and converting that DBNull to Decimal throws.
    ''' The Catch then returns the string "0", which DadosIptu writes as 18 zeros. The function has
    ''' no declared type, so it returns either a Decimal or that string.
    ''' </summary>
    Public Function ValorTotalIptu(exercicio As Integer, cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim valor As Decimal = 0
        Try
            cmd.CommandText = "Select sum(valor) from tb_calculo_iptu where exercicio = @exercicio and cadastro = @cadastro and data_exclusao is null"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            valor = cmd.ExecuteScalar()
            conn.Close()
            Return valor
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Finds the stored Pix code for one instalment by matching banco, nossonumero, due date,
    ''' amount, sistema, seqsistema, ano, mes and parcela. The amount must therefore equal the
    ''' discounted value GerarArquivo computed. No match gives Nothing, which the equality test
    ''' treats as an empty string. A null codepix or any other error ends in the Catch. Both paths
    ''' return "".
    ''' </summary>
    Function BuscaUrlPix(banco As String, nossonumero As Double, vencimento As Date, valor As Decimal, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim url_qrcode As String = 0
        Try
            cmd.CommandText = "Select codepix from tb_pix_controle where banco=@banco and nossonumero=@nossonumero and vencimento=@vencimento and valor=@valor and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela"
            cmd.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
            cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            ' The due date is sent as SqlDbType.Date, so only the day part of vencimento takes
            ' part in the match.
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            url_qrcode = cmd.ExecuteScalar()
            conn.Close()
            If url_qrcode = Nothing Then
                url_qrcode = ""
            End If
            Return url_qrcode
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Works like ValorTotalIptu on tb_calculo_isstx, also filtered by sistema; with no rows the
    ''' Catch returns "0".
    ''' </summary>
    Public Function ValorTotalIssTll(exercicio As Integer, sistema As Integer, cadastro As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim valor As Decimal = 0
        Try
            cmd.CommandText = "Select sum(valor) from tb_calculo_isstx where exercicio = @exercicio and cadastro = @cadastro and sistema = @sistema and data_exclusao is null"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            valor = cmd.ExecuteScalar()
            conn.Close()
            Return valor
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Returns the name for a tb_logradouro code, ignoring rows with dt_exclusao; any error returns
    ''' "".
    ''' </summary>
    Public Function BuscaLogradouro(codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim nome As String = ""

        Try
            cmd.CommandText = "Select nome from tb_logradouro where dt_exclusao is null and codigo = @codigo"
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            nome = cmd.ExecuteScalar()
            conn.Close()
            Return If(nome, "")
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns a two-item list from the first tb_itens_iptu row of the exercise: the land rate
    ''' (valor) and the building rate (valor_predial), with nulls left at 0. WkCodFirma decides
    ''' which row is read: 16 selects tributo 13, 113 selects tipo 1 and item 'edificacao' with no
    ''' tributo filter, and any other value selects tributo 1. On a missing row or an error, the
    ''' Catch swallows the exception and the function returns both rates as 0.
    ''' </summary>
    Public Function BuscaAliquota(exercicio As Integer)
        Try
            Dim tributo As Integer = 0

            If WkCodFirma = 16 Then
                tributo = 13
            Else
                tributo = 1

            End If


            Dim aliquota As New ArrayList
            Dim valor_iptu As Decimal = 0
            Dim valor_predial As Decimal = 0
            Dim ds As New DataSet
            Dim sql As String = ""
            If WkCodFirma <> 113 Then
                sql = "Select valor,valor_predial from tb_itens_iptu where exercicio = @exercicio and tributo=@tributo"
            Else
                sql = "Select valor,valor_predial from tb_itens_iptu where exercicio = @exercicio and tipo=1 and item='edificacao'"
            End If
            Dim adp As New SqlClient.SqlDataAdapter(sql, conn)
            adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            ' The @tributo parameter is added only for the query that names it, so the parameters
            ' always match the chosen SQL text.
            If WkCodFirma <> 113 Then
                adp.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            End If
            adp.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)

            'Não existe calculo da aliquota como FIXO. Foi então zerado a aliquota, porém com o Percentual extra é calculada.


            If Not IsDBNull(row("valor")) Then
                valor_iptu = row("valor").ToString()
            End If
            If Not IsDBNull(row("valor_predial")) Then
                valor_predial = row("valor_predial").ToString()
            End If

            aliquota.Add(valor_iptu)
            aliquota.Add(valor_predial)
            Return aliquota
        Catch ex As Exception
            Return New ArrayList(New Decimal() {0D, 0D})
        End Try
    End Function
    ''' <summary>
    ''' Returns the payer's document: the trimmed cpf, replaced by the trimmed cnpj when cnpj is not
    ''' blank. It returns "" when both are null. Unlike the other lookups it has no Try, so a
    ''' contribuinte with no tb_contribuinte row throws out through GerarArquivo.
    ''' </summary>
    Public Function BuscaCpfCnpjPagagor(codigo As Double)
        Dim endereco As String = ""
        Dim dsi As New DataSet
        Dim adp As New SqlClient.SqlDataAdapter("Select cpf,cnpj from tb_contribuinte where codigo = @codigo", conn)
        adp.SelectCommand.Parameters.Add("@codigo", SqlDbType.BigInt).Value = codigo
        adp.Fill(dsi)
        Dim row As DataRow = dsi.Tables(0).Rows(0)
        If Not IsDBNull(row("cpf")) Then
            endereco = Trim(row("cpf").ToString())
        End If

        If Not IsDBNull(row("cnpj")) Then
            If Trim(row("cnpj")) <> "" Then
                endereco = Trim(row("cnpj").ToString())
            End If
        End If
        Return endereco
    End Function
    ''' <summary>
    ''' Returns the city name for a tb_cidades id. A missing row makes Rows(0) throw, and the Catch
    ''' turns that into ""; a null name also gives "".
    ''' </summary>
    Public Function BuscaCidade(codigo As Integer)
        Try
            Dim endereco As String = ""
            Dim dsi As New DataSet
            Dim adp As New SqlClient.SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            adp.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            adp.Fill(dsi)
            Dim row As DataRow = dsi.Tables(0).Rows(0)
            If Not IsDBNull(row("cidnome")) Then
                endereco = row("cidnome").ToString()
            End If
            Return endereco
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Returns the state abbreviation for a tb_estados id, giving "" for a missing row, a null
    ''' value or an error.
    ''' </summary>
    Public Function BuscaEstado(codigo As Integer)
        Try
            Dim endereco As String = ""
            Dim dsi As New DataSet
            Dim adp As New SqlClient.SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            adp.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            adp.Fill(dsi)
            Dim row As DataRow = dsi.Tables(0).Rows(0)
            If Not IsDBNull(row("estadosigla")) Then
                endereco = row("estadosigla").ToString()
            End If
            Return endereco
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the name for a tb_contribuinte code. A missing row, a null name or any error gives
    ''' "", including a Double code that cannot be converted to the Int parameter.
    ''' </summary>
    Public Function BuscaContribuinte(Contribuinte As Double)
        Try
            Dim endereco As String = ""
            Dim dsi As New DataSet
            Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            adp.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            adp.Fill(dsi)
            Dim row As DataRow = dsi.Tables(0).Rows(0)
            If Not IsDBNull(row("nome")) Then
                endereco = row("nome").ToString()
            End If
            Return endereco
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the desconto_unica percentage from the first tb_vencimento row for the exercise and
    ''' sistema. A null value, a missing row or any error gives 0, which turns off the parcela 0
    ''' discount in GerarArquivo.
    ''' </summary>
    Public Function BuscaDesconto(exercicio As Integer, cod_sistema As Integer)
        Dim desconto As Decimal = 0
        Try
            Dim dsi As New DataSet
            Dim adp As New SqlClient.SqlDataAdapter("Select desconto_unica from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
            adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            adp.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            adp.Fill(dsi)
            Dim row As DataRow = dsi.Tables(0).Rows(0)
            If Not IsDBNull(row("desconto_unica")) Then
                desconto = CDec(row("desconto_unica"))
            End If
            Return desconto
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns vlr_expediente_finan from the same tb_vencimento row, or 0 when it is absent. With
    ''' 0, GerarArquivo discounts the whole parcela 0 valor.
    ''' </summary>
    Public Function BuscaExpedienteFinanceiro(exercicio As Integer, cod_sistema As Integer)
        Dim valor_financeiro As Decimal = 0
        Try
            Dim dsi As New DataSet
            Dim adp As New SqlClient.SqlDataAdapter("Select vlr_expediente_finan from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
            adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            adp.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            adp.Fill(dsi)
            Dim row As DataRow = dsi.Tables(0).Rows(0)
            If Not IsDBNull(row("vlr_expediente_finan")) Then
                valor_financeiro = CDec(row("vlr_expediente_finan"))
            End If
            Return valor_financeiro
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
