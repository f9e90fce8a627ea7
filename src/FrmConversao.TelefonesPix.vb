' Holds one-off data conversion handlers of the form. Most handlers load a set of rows with a
' SqlDataAdapter, then run one parameterized SQL command per row on the shared connection conn.
' Each command opens conn when it is closed and closes it afterwards, and the loop calls DoEvents
' so the form keeps repainting. The phone and status handlers copy values from contributor tables
' into tb_cadastro_fiscal, and two lawsuit handlers fill tb_processo_parcelas from
' tb_cadastro_financeiro. Gerar reads one collection configuration row, requests a PIX code
' through objPixBB for each barcode row that lacks urlPix, and stores it with GravarPixControle.
' The remaining functions compute CRC-16 values and a mod-10 check digit from strings.
Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used by Gerar for each pending barcode row to request the PIX code; the same instance serves
    ''' every call while the form lives.
    ''' </summary>
    Protected objPixBB As New dbPixBB

    ''' <summary>
    ''' Copies every active commercial phone into tb_cadastro_fiscal.tel_comercial as ddd-numero,
    ''' matching CodigoContribuinte to cadastro. A contributor with several active commercial rows
    ''' ends with whichever row is processed last, since each update overwrites the column; a code
    ''' with no tb_cadastro_fiscal row updates nothing.
    ''' </summary>
    Private Sub Button37_Click(sender As Object, e As EventArgs) Handles Button37.Click
        Dim codigo As Double = 0
        Dim telefone As String = ""
        Dim dsArr As New DataSet
        Dim strSql As String = "select * from [_Contribuintes-Telefones] where ativo=1 and tipo='Comercial'"
        Dim da As New SqlClient.SqlDataAdapter(strSql, conn)
        da.Fill(dsArr)
        For Each row As DataRow In dsArr.Tables(0).Rows
            ' The code is read as Double and sent as an Int parameter, so it must fit in a 32-bit
            ' integer; a non-numeric value makes CDbl throw and ends the handler.
            codigo = CDbl(row.Item("CodigoContribuinte").ToString)
            ' For example ddd 11 and numero 912345678 give 11-912345678, which is 12 characters;
            ' the VarChar 14 parameter sends at most 14 characters.
            telefone = row.Item("ddd").ToString & "-" & row.Item("numero").ToString

            '//////////ficha
            Dim cmd1 As New SqlClient.SqlCommand("", conn)
            cmd1.CommandText = "update tb_cadastro_fiscal set tel_comercial=@telefone where cadastro=@cadastro"
            cmd1.Parameters.Add("@telefone", SqlDbType.VarChar, 14).Value = telefone
            cmd1.Parameters.Add("@cadastro", SqlDbType.Int).Value = codigo
            ' The connection is opened only when closed and is closed again after each update, so
            ' conn is left closed between rows and after the loop.
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd1.ExecuteNonQuery()
            cmd1 = Nothing
            conn.Close()
            ' DoEvents lets the form repaint and handle input during the long loop.
            My.Application.DoEvents()
        Next
        MsgBox("fim")
    End Sub

    ''' <summary>
    ''' Same steps as the commercial handler, applied to active residential phones and written into
    ''' tel_residencial.
    ''' </summary>
    Private Sub Button38_Click(sender As Object, e As EventArgs) Handles Button38.Click
        Dim codigo As Double = 0
        Dim telefone As String = ""
        Dim dsArr As New DataSet
        Dim strSql As String = "select * from [_Contribuintes-Telefones] where ativo=1 and tipo='Residencial'"
        Dim da As New SqlClient.SqlDataAdapter(strSql, conn)
        da.Fill(dsArr)
        For Each row As DataRow In dsArr.Tables(0).Rows
            codigo = CDbl(row.Item("CodigoContribuinte").ToString)
            telefone = row.Item("ddd").ToString & "-" & row.Item("numero").ToString

            '//////////ficha
            Dim cmd1 As New SqlClient.SqlCommand("", conn)
            cmd1.CommandText = "update tb_cadastro_fiscal set tel_residencial=@telefone where cadastro=@cadastro"
            cmd1.Parameters.Add("@telefone", SqlDbType.VarChar, 14).Value = telefone
            cmd1.Parameters.Add("@cadastro", SqlDbType.Int).Value = codigo
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd1.ExecuteNonQuery()
            cmd1 = Nothing
            conn.Close()
            My.Application.DoEvents()
        Next
        MsgBox("fim")
    End Sub

    ''' <summary>
    ''' Same steps again, applied to active mobile phones and written into the celular column.
    ''' </summary>
    Private Sub Button39_Click(sender As Object, e As EventArgs) Handles Button39.Click
        Dim codigo As Double = 0
        Dim telefone As String = ""
        Dim dsArr As New DataSet
        Dim strSql As String = "select * from [_Contribuintes-Telefones] where ativo=1 and tipo='Celular'"
        Dim da As New SqlClient.SqlDataAdapter(strSql, conn)
        da.Fill(dsArr)
        For Each row As DataRow In dsArr.Tables(0).Rows
            codigo = CDbl(row.Item("CodigoContribuinte").ToString)
            telefone = row.Item("ddd").ToString & "-" & row.Item("numero").ToString

            '//////////ficha
            Dim cmd1 As New SqlClient.SqlCommand("", conn)
            cmd1.CommandText = "update tb_cadastro_fiscal set celular=@telefone where cadastro=@cadastro"
            cmd1.Parameters.Add("@telefone", SqlDbType.VarChar, 14).Value = telefone
            cmd1.Parameters.Add("@cadastro", SqlDbType.Int).Value = codigo
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd1.ExecuteNonQuery()
            cmd1 = Nothing
            conn.Close()
            My.Application.DoEvents()
        Next
        MsgBox("fim")
    End Sub

    ''' <summary>
    ''' Sets tb_cadastro_fiscal.codigo_isencao for each contributor from its situacao text, in
    ''' codigo order. Every contributor row is written, including those whose status maps to 0, so
    ''' any earlier value in codigo_isencao is replaced.
    ''' </summary>
    Private Sub Button40_Click(sender As Object, e As EventArgs) Handles Button40.Click
        Dim codigo As Double = 0
        Dim situacao As String = ""
        Dim crt As Integer = 0
        Dim dsArr As New DataSet
        Dim strSql As String = "SELECT codigo, situacao from _Contribuinte order by codigo"
        Dim da As New SqlClient.SqlDataAdapter(strSql, conn)
        da.Fill(dsArr)
        For Each row As DataRow In dsArr.Tables(0).Rows
            codigo = CDbl(row.Item("Codigo").ToString)
            situacao = row.Item("situacao").ToString

            ' crt is reset for each row. A status other than the four below gets code 0.
            crt = 0
            ' The checks are independent Ifs and only exact text matches count, so a status with
            ' extra spaces, for example, stays 0.
            If situacao = "Ativa" Then
                crt = 1
            End If
            If situacao = "Baixada" Then
                crt = 2
            End If
            If situacao = "Inapta" Then
                crt = 3
            End If
            If situacao = "Suspensa" Then
                crt = 4
            End If

            '//////////ficha
            Dim cmd1 As New SqlClient.SqlCommand("", conn)
            cmd1.CommandText = "update tb_cadastro_fiscal set codigo_isencao=@codigo_isencao where cadastro=@cadastro"
            cmd1.Parameters.Add("@codigo_isencao", SqlDbType.Int).Value = crt
            cmd1.Parameters.Add("@cadastro", SqlDbType.Int).Value = codigo
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd1.ExecuteNonQuery()
            cmd1 = Nothing
            conn.Close()
            My.Application.DoEvents()
        Next
        MsgBox("fim")
    End Sub

    Private Sub Button41_Click(sender As Object, e As EventArgs) Handles Button41.Click

    End Sub

    ''' <summary>
    ''' For each existing lawsuit installment row, finds an active installment plan (one with no
    ''' data_exclusao) whose detail holds the same debt. It then copies all financial rows of that
    ''' plan's resulting debt into the same lawsuit. The rows come from a snapshot filled before the
    ''' loop, so rows inserted here are not read again in this run.
    ''' </summary>
    Private Sub Button42_Click(sender As Object, e As EventArgs) Handles Button42.Click
        Dim najuizamento As Double = 0
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim dsArr As New DataSet
        Dim strSql As String = "SELECT * from tb_processo_parcelas order by najuizamento"
        Dim da As New SqlClient.SqlDataAdapter(strSql, conn)
        da.Fill(dsArr)

        Dim id_parc As Integer = 0
        Dim sistema_parc As Integer = 0
        Dim cadastro_parc As Double = 0
        Dim cddivida_parc As Integer = 0
        Dim cdsubdivida_parc As Integer = 0

        ' Keys are built from the lawsuit number, a bar and the plan id, for example 1500|42. The
        ' set lives only for this click, so nothing here stops a second run from inserting the
        ' same plans again.
        Dim planos_inseridos As New System.Collections.Generic.HashSet(Of String)

        For Each row As DataRow In dsArr.Tables(0).Rows
            najuizamento = CDbl(row.Item("najuizamento").ToString)
            sistema = CInt(row.Item("sistema").ToString)
            seqsistema = CDbl(row.Item("seqsistema").ToString)
            ano = CInt(row.Item("ano").ToString)
            mes = CInt(row.Item("mes").ToString)
            parcela = CInt(row.Item("parcela").ToString)
            cddivida = CInt(row.Item("cddivida").ToString)
            cdsubdivida = CInt(row.Item("cdsubdivida").ToString)

            Dim cmd_ver_parc As New SqlClient.SqlCommand("", conn)
            Dim id_parc_res As Integer = 0
            ' The lawsuit row's seqsistema is matched against the detail's cadastro column.
            ' ExecuteScalar returns the first id found, or Nothing when no active plan matches;
            ' CInt turns Nothing into 0, so the row is skipped.
            cmd_ver_parc.CommandText = "Select dbo.tb_parcelamento_det.id FROM dbo.tb_parcelamento_det INNER JOIN dbo.tb_parcelamento ON dbo.tb_parcelamento_det.id = dbo.tb_parcelamento.id where dbo.tb_parcelamento.data_exclusao is null and dbo.tb_parcelamento_det.sistema = @sistema and dbo.tb_parcelamento_det.cadastro = @cadastro and dbo.tb_parcelamento_det.ano = @ano and dbo.tb_parcelamento_det.mes = @mes and dbo.tb_parcelamento_det.parcela = @parcela and dbo.tb_parcelamento_det.cddivida = @cddivida and dbo.tb_parcelamento_det.cdsubdivida = @cdsubdivida"
            cmd_ver_parc.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd_ver_parc.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
            cmd_ver_parc.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd_ver_parc.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd_ver_parc.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd_ver_parc.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd_ver_parc.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd_ver_parc.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            id_parc_res = CInt(cmd_ver_parc.ExecuteScalar)
            conn.Close()

            If id_parc_res > 0 Then
                Dim dsPar1 As New DataSet
                ' Reads the plan header through its detail id. DISTINCT folds the several detail
                ' rows into one header row, and only the first row read is used.
                Dim daPar As New SqlClient.SqlDataAdapter("SELECT DISTINCT dbo.tb_parcelamento.sistema, dbo.tb_parcelamento.cadastro, dbo.tb_parcelamento.cddivida_parc, dbo.tb_parcelamento.cdsubdivida_parc FROM dbo.tb_parcelamento_det INNER JOIN dbo.tb_parcelamento ON dbo.tb_parcelamento_det.id = dbo.tb_parcelamento.id WHERE tb_parcelamento_det.id = @id_parc", conn)
                daPar.SelectCommand.Parameters.Add("@id_parc", SqlDbType.BigInt).Value = id_parc_res
                daPar.Fill(dsPar1)
                If dsPar1.Tables(0).Rows.Count > 0 Then
                    Dim Row1 As DataRow = dsPar1.Tables(0).Rows(0)

                    sistema_parc = CInt(Row1.Item("sistema").ToString)
                    cadastro_parc = CDbl(Row1.Item("cadastro"))
                    cddivida_parc = CInt(Row1.Item("cddivida_parc").ToString)
                    cdsubdivida_parc = CInt(Row1.Item("cdsubdivida_parc").ToString)
                End If

                ' planos_inseridos holds each lawsuit and plan pair already inserted, so a plan is
                ' inserted once per lawsuit. A failed insert is not recorded, so the next row of
                ' the same plan tries again.
                If Not planos_inseridos.Contains(najuizamento & "|" & id_parc_res) Then
                    Try
                        Dim InsParc1 As New SqlClient.SqlCommand("", conn)
                        ' Copies every tb_cadastro_financeiro row of the plan's resulting debt,
                        ' matched on sistema, seqsistema, cddivida and cdsubdivida. Each copied
                        ' row is tagged with this lawsuit number and takes valor as valor_parcela.
                        InsParc1.CommandText = "insert into tb_processo_parcelas(najuizamento,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor_parcela) select @najuizamento,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor from tb_cadastro_financeiro where sistema=@sistema_parc and seqsistema=@seqsistema_parc and cddivida=@cddivida_parc and cdsubdivida=@cdsubdivida_parc"
                        InsParc1.Parameters.Add("@najuizamento", SqlDbType.BigInt).Value = najuizamento
                        InsParc1.Parameters.Add("@sistema_parc", SqlDbType.Int).Value = sistema_parc
                        InsParc1.Parameters.Add("@seqsistema_parc", SqlDbType.BigInt).Value = cadastro_parc
                        InsParc1.Parameters.Add("@cddivida_parc", SqlDbType.BigInt).Value = cddivida_parc
                        InsParc1.Parameters.Add("@cdsubdivida_parc", SqlDbType.BigInt).Value = cdsubdivida_parc
                        If conn.State = ConnectionState.Closed Then conn.Open()
                        InsParc1.ExecuteNonQuery()
                        InsParc1 = Nothing
                        conn.Close()
                        planos_inseridos.Add(najuizamento & "|" & id_parc_res)
                    Catch ex As Exception
                        ' The message box waits for the user to dismiss it before the loop goes
                        ' on.
                        MsgBox("Erro ao inserir parcelamento no processo: " & najuizamento & " - " & ex.Message)
                    End Try
                End If
            End If

            My.Application.DoEvents()
        Next
        MsgBox("fim")
    End Sub

    ''' <summary>
    ''' Computes the CCITT CRC of a fixed sample string and formats it as four uppercase hex digits,
    ''' zero padded; for example 0x29B1 becomes CRC16-CCITT: 29B1.
    ''' </summary>
    Private Sub Button44_Click(sender As Object, e As EventArgs) Handles Button44.Click
        Dim str As String = "00020126910014br.gov.bcb.pix2569pix-qrcode.sicredi.com.br/qr/v2/cobv/f07b5c44acfa4644ba7bc85f22501ed05204000053039865802BR5903PIX6006Cidade62070503***6304"

        ' Calcular o CRC16-CCITT
        Dim crc As UInt16 = CalculateCRC16CCITT1(str)

        ' Exibir o resultado
        Dim resultado As String = String.Format("CRC16-CCITT: {0:X4}", crc)

    End Sub

    ''' <summary>
    ''' Computes the CRC most significant bit first, with initial value FFFF, polynomial 1021, no
    ''' reflection and no final XOR. For the ASCII string 123456789 this gives 29B1, and an empty
    ''' string returns FFFF.
    ''' </summary>
    Public Function CalculateCRC16CCITT1(data As String) As UInt16
        ' CRC value initialization
        Dim crc As UInt16 = &HFFFFUS

        ' Iterate through each character in the data
        For Each c As Char In data
            ' XOR the current byte with the CRC
            Dim byteToXor As UInt16 = Convert.ToUInt16(c)
            ' Each character's code goes into the high byte. Shifting a UInt16 left drops bits
            ' above 16, so only the low 8 bits of a character code take part.
            crc = crc Xor (byteToXor << 8)

            ' Iterate through each bit in the byte
            For i As Integer = 0 To 7
                ' Check if the most significant bit of the CRC is set
                If (crc And &H8000US) <> 0 Then
                    ' Shift the CRC left and XOR with the CRC-CCITT polynomial
                    crc = (crc << 1) Xor &H1021US
                Else
                    ' Shift the CRC left
                    crc = crc << 1
                End If
            Next
        Next

        ' Return the final CRC value
        Return crc
    End Function

    ''' <summary>
    ''' Reflected variant: bits leave at the low end, A001 is 8005 mirrored, the initial value is
    ''' FFFF and there is no final XOR, the settings of the Modbus CRC. The string 123456789 gives
    ''' 4B37, and empty input returns FFFF.
    ''' </summary>
    Public Function CalculateCRC16(data As String) As UInt16
        ' CRC value initialization
        Dim crc As UInt16 = &HFFFFUS

        ' Iterate through each character in the data
        For Each c As Char In data
            ' XOR the current byte with the CRC
            Dim byteToXor As UInt16 = Convert.ToUInt16(c)
            ' The full 16-bit character code is XORed in, so a character above 255 also changes
            ' the high byte, unlike in the CCITT function above.
            crc = crc Xor byteToXor

            ' Iterate through each bit in the byte
            For i As Integer = 0 To 7
                ' Check if the least significant bit of the CRC is set
                If (crc And 1) = 1 Then
                    ' Shift the CRC right and XOR with the CRC-16 polynomial
                    crc = (crc >> 1) Xor &HA001US
                Else
                    ' Shift the CRC right
                    crc = crc >> 1
                End If
            Next
        Next

        ' Return the final CRC value
        Return crc
    End Function

    ''' <summary>
    ''' Rebuilds Text1 from Text2 by taking characters 1–4, 33–47, 5–9, 11–16, 17–20 and 22–31,
    ''' leaving out positions 10, 21 and 32; a 47-character input yields 44 characters. Mid returns
    ''' fewer or no characters past the end, so a shorter input gives a shorter result rather than
    ''' an error.
    ''' </summary>
    Private Sub Button45_Click(sender As Object, e As EventArgs) Handles Button45.Click
        Dim py As String = Text2.Text
        Text1.Text = Mid(py, 1, 4) & Mid(py, 33, 15) & Mid(py, 5, 5) & Mid(py, 11, 6) & Mid(py, 17, 4) & Mid(py, 22, 10)

    End Sub

    ''' <summary>
    ''' Mod-10 check digit in which every second digit counted from the left, starting with the
    ''' second, is doubled and reduced by 9 when above 9. For 123 the sum is 1 + (2×2=4) + 3 = 8,
    ''' and the digit is (10-8) Mod 10 = 2. A sum ending in 0 gives 0, and an empty string gives 0.
    ''' </summary>
    Public Function CalcularDigitoVerificador(ByVal dados As String) As String
        Dim soma As Integer = 0
        Dim digitoVerificador As Integer
        Dim tamanho As Integer = dados.Length

        ' Calcular a soma dos dígitos multiplicados pelos respectivos pesos
        For i As Integer = 1 To tamanho
            ' Integer.Parse throws FormatException on any non-digit character, so the input must
            ' hold digits only.
            Dim peso As Integer = Integer.Parse(dados(i - 1).ToString())
            If i Mod 2 = 0 Then
                peso *= 2
                If peso > 9 Then
                    peso -= 9
                End If
            End If
            soma += peso
        Next

        ' Calcular o dígito verificador com base na soma
        digitoVerificador = (10 - (soma Mod 10)) Mod 10

        ' Retornar o dígito verificador como string
        Return digitoVerificador.ToString()
    End Function

    ''' <summary>
    ''' Runs PIX generation for collection type 11 and shows Gerar's result only when it is not
    ''' empty.
    ''' </summary>
    Private Sub Button46_Click(sender As Object, e As EventArgs) Handles Button46.Click
        Dim resultado As String = CStr(Gerar(11))
        If resultado <> "" Then MsgBox(resultado)
    End Sub

    ''' <summary>
    ''' Returns "" on success and the no-records message when nothing is pending. Returns "Erro"
    ''' when the setup throws, including a missing configuration row at Rows(0); an error in one
    ''' row is counted in LblErro and the loop goes on. Otherwise the value
    ''' is the GravarPixControle result of the last row that stored a code.
    ''' </summary>
    Public Function Gerar(ByVal TipoArr As Integer)

        Try
            Dim dbArr As New dbArrecadacao
            Dim dbPix As New dbPixBBMap
            Dim retorno As String = ""
            Dim erro_grava_pix As String = ""
            Dim erro_pix As String = ""
            Dim banco As String = ""
            Dim tipo As String = ""
            Dim convenio As String = ""
            Dim carteira As String = ""
            Dim agencia As String = ""
            Dim conta As String = ""
            Dim recebeApos As String = ""
            Dim segmento As String = ""

            Dim conveniopix As String = ""
            Dim chaveAleatoria As String = ""
            Dim clientId As String = ""
            Dim clientSecret As String = ""
            Dim tokenEndpoint As String = ""
            Dim urlApi As String = ""
            Dim appKey As String = ""

            Dim total_registro As Double = 0
            Dim cont_prog As Double = 0
            Dim cont_erro As Double = 0
            Dim valor As Decimal = 0

            Dim dsArr As New DataSet
            ' The configuration row joins the collection type to its bank record; banc is the
            ' banco field of tb_cadbanc.
            Dim daArr As New SqlClient.SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = @id", conn)
            daArr.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = TipoArr
            daArr.Fill(dsArr)
            Dim RowArr As DataRow = dsArr.Tables(0).Rows(0)
            banco = RowArr.Item("banc").ToString
            tipo = RowArr.Item("tipo").ToString
            convenio = RowArr.Item("convenio_cedente").ToString
            carteira = Mid(RowArr.Item("carteira").ToString, 1, 2)
            agencia = RowArr.Item("agencia").ToString
            conta = RowArr.Item("conta").ToString
            recebeApos = RowArr.Item("recebe_aposvencto").ToString
            segmento = RowArr.Item("segmento").ToString
            conveniopix = RowArr.Item("convenioPix").ToString
            chaveAleatoria = RowArr.Item("chaveAleatoria").ToString
            clientId = RowArr.Item("clientId").ToString
            clientSecret = RowArr.Item("clientSecret").ToString
            tokenEndpoint = RowArr.Item("tokenEndpoint").ToString
            urlApi = RowArr.Item("urlApi").ToString
            appKey = RowArr.Item("appKey").ToString

            Dim strSql As String = ""
            ' Only rows still without urlPix are loaded, so rows stored by one run are skipped the
            ' next time and failed rows are tried again. The timeout is raised to 240 seconds for
            ' this query.
            strSql = "Select * from TB_CODIGO_BARRAS where urlpix is null order by cadastro,tipoParcela desc,nparcela"
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter(strSql, conn)
            da.SelectCommand.CommandTimeout = 240
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                total_registro = ds.Tables(0).Rows.Count
                For Each row As DataRow In ds.Tables(0).Rows
                    Try
                    ' Rows are processed only for the type Arrecadação; for any other type the
                    ' loop only advances the progress count.
                    If tipo = "Arrecadação" Then
                        ' The amount comes from barcode characters 5–13 as whole units and 14–15
                        ' as cents. For example, 000001234 and 56 give 000001234,56, which is read
                        ' as 1234.56 where the current culture uses a decimal comma.
                        valor = CDec(Mid(row("codigobarras"), 5, 9) & "," & Mid(row("codigobarras"), 14, 2))
                        ' A PIX request is made only when all seven PIX settings are filled.
                        If conveniopix <> "" And chaveAleatoria <> "" And clientId <> "" And clientSecret <> "" And tokenEndpoint <> "" And urlApi <> "" And appKey <> "" Then
                            dbPix.numeroConvenio = conveniopix
                            dbPix.indicadorCodigoBarras = "S"
                            dbPix.codigoGuiaRecebimento = row("codigobarras")
                            dbPix.valorOriginalSolicitacao = valor
                            dbPix.nomeDevedor = ""
                            dbPix.codigoSolicitacaoBancoCentralBrasil = chaveAleatoria
                            ' The due date is built as day/month/year from barcode characters
                            ' 26–27, 24–25 and 20–23, that is a yyyyMMdd block at 20–27, with a
                            ' fixed late-evening time. CDate parses it with the current culture.
                            retorno = objPixBB.GerarQrCodePix(dbPix, CDate(Mid(row("codigobarras").ToString, 26, 2) & "/" & Mid(row("codigobarras").ToString, 24, 2) & "/" & Mid(row("codigobarras").ToString, 20, 4) & " 20:59:58 PM"), clientId, clientSecret, tokenEndpoint, urlApi, appKey)
                            ' Any result containing Erro is treated as a failure: it is counted
                            ' and cleared so that it is not stored.
                            If retorno.Contains("Erro") Then
                                retorno = ""
                                erro_pix = "S"
                                cont_erro = cont_erro + 1
                                LblErro.Text = "Erro: " & cont_erro
                                LblErro.Refresh()
                                My.Application.DoEvents()
                            End If
                        End If

                        ' A non-empty result is written to urlPix of the matching barcode row.
                        If retorno <> "" Then
                            erro_grava_pix = GravarPixControle(row("cadastro"), row("nparcela"), retorno, row("codigobarras"))
                            If erro_grava_pix <> "" Then
                                MsgBox("Erro ao gravar na tabela Pix Controle Cadastro: " & row("seqsistema"))
                            End If
                        End If
                    End If
                    Catch ex As Exception
                        ' Any exception in one row, including an unreadable amount or date, is
                        ' counted and the loop moves on.
                        cont_erro = cont_erro + 1
                        LblErro.Text = "Erro: " & cont_erro
                        LblErro.Refresh()
                    End Try
                    ' Progress counts every row, whether it failed or not.
                    cont_prog = cont_prog + 1
                    LblQtd.Text = cont_prog & " de " & total_registro
                    My.Application.DoEvents()
                Next
            Else
                erro_grava_pix = "Não Foi Encontrado Registro para Geração!"
            End If
            Gerar = erro_grava_pix
        Catch ex As Exception
            Gerar = "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Stores the PIX result in tb_codigo_barras for the row matched by cadastro, nParcela and
    ''' codigoBarras. Returns empty on success and Erro on any exception; an update that matches no
    ''' rows still counts as success.
    ''' </summary>
    Public Function GravarPixControle(ByVal cadastro As String, ByVal nparcela As String, ByVal urlPix As String, ByVal codigodebarras As String)
        Try
            Dim cmd1 As New SqlClient.SqlCommand("", conn)
            cmd1.CommandText = "update tb_codigo_barras set urlPix=@urlPix where cadastro=@cadastro and nParcela=@nParcela and codigoBarras = @codigoBarras"
            cmd1.Parameters.Add("@cadastro", SqlDbType.VarChar).Value = cadastro
            cmd1.Parameters.Add("@nParcela", SqlDbType.VarChar).Value = nparcela
            cmd1.Parameters.Add("@codigoBarras", SqlDbType.VarChar).Value = codigodebarras
            cmd1.Parameters.Add("@urlPix", SqlDbType.VarChar).Value = urlPix
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd1.ExecuteNonQuery()
            conn.Close()
            GravarPixControle = ""
        Catch ex As Exception
            GravarPixControle = "Erro"
        End Try
    End Function

    ''' <summary>
    ''' For each lawsuit that is not reversed (data_extorno null) and has no rows in
    ''' tb_processo_parcelas, copies the financial rows linked to its certidão year and number.
    ''' Lawsuits that already have any rows are left as they are, so a rerun adds nothing for
    ''' lawsuits filled earlier.
    ''' </summary>
    Private Sub Button47_Click(sender As Object, e As EventArgs) Handles Button47.Click
        Dim najuizamento As Double = 0
        Dim ano As Integer = 0
        Dim numero As Integer = 0
        Dim dsArr As New DataSet
        Dim strSql As String = "SELECT * from tb_processo where data_extorno is null order by najuizamento "
        Dim da As New SqlClient.SqlDataAdapter(strSql, conn)
        da.Fill(dsArr)
        For Each row As DataRow In dsArr.Tables(0).Rows
            najuizamento = CDbl(row.Item("najuizamento").ToString)
            ano = CInt(row.Item("ano_certidao").ToString)
            numero = CInt(row.Item("n_certidao").ToString)

            Dim cmd_ver_parc As New SqlClient.SqlCommand("", conn)
            Dim id_parc_res As Integer = 0
            cmd_ver_parc.CommandText = "Select count(*) from tb_processo_parcelas where najuizamento = @najuizamento"
            cmd_ver_parc.Parameters.Add("@najuizamento", SqlDbType.BigInt).Value = najuizamento
            cmd_ver_parc.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' count(*) always returns a number, which is 0 when the lawsuit has no rows.
            id_parc_res = CInt(cmd_ver_parc.ExecuteScalar)
            conn.Close()

            If id_parc_res = 0 Then
                ' An error in the insert is reported and the loop goes on.
                Try
                    Dim InsParc1 As New SqlClient.SqlCommand("", conn)
                    InsParc1.CommandText = "insert into tb_processo_parcelas(najuizamento,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor_parcela) select @najuizamento,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor from tb_cadastro_financeiro where ano_certidao=@ano_certidao and numero_certidao=@numero_certidao"
                    InsParc1.Parameters.Add("@najuizamento", SqlDbType.BigInt).Value = najuizamento
                    InsParc1.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano
                    InsParc1.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    InsParc1.ExecuteNonQuery()
                    InsParc1 = Nothing
                    conn.Close()
                    LblQtd.Text = ano & "-" & numero & " CORRINGINDO"
                    LblQtd.Refresh()

                Catch ex As Exception
                    MsgBox("Erro ao inserir parcelas do processo: " & najuizamento & " - " & ex.Message)
                End Try
            End If
            ' This overwrites the label set after an insert, so each lawsuit ends showing only
            ' year-number.
            LblQtd.Text = ano & "-" & numero
            LblQtd.Refresh()
            My.Application.DoEvents()
        Next
        MsgBox("fim")
    End Sub

End Class
