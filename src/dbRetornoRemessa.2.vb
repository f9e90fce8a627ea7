' Imports bank return files of fixed-width lines into tb_retorno_remessa and drives the form
' FrmRetornoRemessa through the shared connection conn. AlimentaTipoArrecadacao fills the bank
' combo with collection types, and Verificar_Arquivo counts the rows already stored for a file
' name. Importar reads the chosen file line by line and checks its header against the selected
' collection type, either directly or through ValidarArquivo. It then calls GravaRegistroDetalhe
' once for each title it assembles from T, U and Y segment lines. Insert errors are shown per line
' and the import goes on; any other error ends it with a message string instead of a count.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO

Public Class dbRetornoRemessa

    ''' <summary>
    ''' Puts the form back to its empty state: clears the path, sets the combo value to -1 and
    ''' enables the import button again.
    ''' </summary>
    Public Sub Limpar()
        FrmRetornoRemessa.TxtArquivo.Text = ""
        FrmRetornoRemessa.CmbBanco.SelectedValue = -1
        FrmRetornoRemessa.btnImportarDaf.Enabled = True
    End Sub
    Public Sub AlimentaTipoArrecadacao()
        Try
            ' Only active types are listed (inativo not 'S', with NULL counting as active) whose
            ' tipo is one of the two named layouts or whose carteira is 'RG'. The display text
            ' joins bank code, bank description, tipo and convenio with " - ", and the id becomes
            ' the combo value.
            Dim cmdds As New SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo + ' - ' + tb_tipo_arrecadacao.convenio_cedente as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id where (tb_tipo_arrecadacao.tipo='Cob. Reg. 240 Posições Santander' or tb_tipo_arrecadacao.tipo='Cob. Simples Com Registro 17/19' or tb_tipo_arrecadacao.carteira = 'RG') and (tb_tipo_arrecadacao.inativo <> 'S' OR tb_tipo_arrecadacao.inativo IS NULL)  order by tb_cadbanc.descricao", conn)
            Dim ds As New DataSet
            ' Fill opens and closes conn by itself when it is closed, so no explicit Open is
            ' needed here.
            cmdds.Fill(ds)
            FrmRetornoRemessa.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmRetornoRemessa.CmbBanco.DisplayMember = "nomeadd"
            FrmRetornoRemessa.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            ' On failure the combo keeps whatever source it had before, and only a generic message
            ' is shown.
            MsgBox("Erro ao carregar os tipos de arrecadação!")
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows were already stored under this file name. Any error shows its message
    ''' and returns 1, so the file is treated as already imported; the connection is left open.
    ''' </summary>
    Public Function Verificar_Arquivo(ByVal nome As String)
        Try
            Dim sql As New SqlCommand("", conn)
            ' Closing first lets the Open below succeed whether or not conn was already open; the
            ' command only binds to conn, so closing does not affect it.
            conn.Close()
            sql.CommandText = "SELECT COUNT(*) FROM tb_retorno_remessa WHERE nome_arquivo = @nome"
            sql.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome

            conn.Open()

            ' Executa a consulta e retorna o resultado
            Dim count As Object = sql.ExecuteScalar()
            ' The boxed COUNT(*) is returned as it is, so a file name never stored gives 0.
            Return count
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 1
        End Try
    End Function

    Public Function GravaRegistroDetalhe(ByVal banco As String, ByVal sequencial_remessa As Integer, ByVal convenio As String, ByVal nossonumero As String, ByVal tarifa_custas As Decimal, ByVal nossonumero_bw As String, ByVal valor_titulo As Decimal,
                                         ByVal vencimento As Date, ByVal ocorrencia As String, ByVal url_qrcode As String, ByVal txid_qrcode As String, ByVal nome_arquivo As String)
        Try
            Dim SqlC As SqlCommand
            SqlC = New SqlCommand("", conn)
            ' Each call inserts exactly one title row. data_importacao and usuario_importacao do
            ' not come from the file; they come from the clock and from the logged-in user code
            ' WkCodUsuario.
            SqlC.CommandText = "INSERT INTO tb_retorno_remessa(data_importacao,usuario_importacao,banco,sequencial_remessa,convenio,nossonumero,tarifa_custas,nossonumero_bw,valor_titulo,vencimento,ocorrencia,url_qrcode,txid_qrcode,nome_arquivo) " &
                               "VALUES(@data_importacao,@usuario_importacao,@banco,@sequencial_remessa,@convenio,@nossonumero,@tarifa_custas,@nossonumero_bw,@valor_titulo,@vencimento,@ocorrencia,@url_qrcode,@txid_qrcode,@nome_arquivo)"
            SqlC.Parameters.Add("@data_importacao", SqlDbType.DateTime).Value = Now
            SqlC.Parameters.Add("@usuario_importacao", SqlDbType.Int).Value = WkCodUsuario
            SqlC.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco
            SqlC.Parameters.Add("@sequencial_remessa", SqlDbType.Int).Value = sequencial_remessa
            SqlC.Parameters.Add("@convenio", SqlDbType.VarChar).Value = convenio
            SqlC.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = nossonumero
            SqlC.Parameters.Add("@tarifa_custas", SqlDbType.Decimal).Value = tarifa_custas
            SqlC.Parameters.Add("@nossonumero_bw", SqlDbType.VarChar).Value = nossonumero_bw
            SqlC.Parameters.Add("@valor_titulo", SqlDbType.Decimal).Value = valor_titulo
            SqlC.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            SqlC.Parameters.Add("@ocorrencia", SqlDbType.VarChar).Value = ocorrencia
            SqlC.Parameters.Add("@url_qrcode", SqlDbType.VarChar).Value = url_qrcode
            SqlC.Parameters.Add("@txid_qrcode", SqlDbType.VarChar).Value = txid_qrcode
            SqlC.Parameters.Add("@nome_arquivo", SqlDbType.VarChar).Value = nome_arquivo
            ' The connection is opened only when closed, because it may still be open from
            ' Verificar_Arquivo; it is closed after every insert, so the next call reopens it.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            SqlC.ExecuteNonQuery()
            conn.Close()
            SqlC = Nothing
            ' An empty string means success, and Importar counts a title only when it gets ""
            ' back.
            Return ""
        Catch ex As Exception
            ' The exception is swallowed and replaced by a fixed message, which Importar shows
            ' with the line's sequence field before moving on.
            Return "Erro na Gravação da Tabela Detalhes!"
        End Try
    End Function
    ''' <summary>
    ''' Returns an Object holding text: the count of saved titles on success, or an error message
    ''' otherwise. tipo_arr is the collection-type id chosen in the combo.
    ''' </summary>
    Public Function Importar(ByVal NOME_ARQUIVO As String, ByVal CAMINHO_ARQUIVO As String, ByVal tipo_arr As Integer)
        Dim reader As StreamReader = Nothing
        Try
            'Arquivo de Retornos
            Dim linha As String
            Dim geraarquivo As Double = 0
            Dim Result As String = ""
            Dim msg As String = ""
            Dim controle_ocorrencia As String = ""
            Dim pagamento As String = ""
            Dim banco As String = ""
            Dim convenio As String = ""
            Dim seq As Integer = 0
            Dim nossonumero As String = ""
            Dim valortit As Decimal = 0
            Dim nossonumero_bw As String = ""
            Dim valor As Decimal = 0
            Dim vencimento As Date
            Dim url_qrcode As String = ""
            Dim txid_qrcode As String = ""
            Dim resultadoResult As String = ""
            Dim banc As String
            Dim conv As String
            Dim ag As String
            Dim cont As String
            Dim rec_apos As String
            Dim cart As String
            Dim ver_layout_arq As String
            Dim ver_layout_lot As String
            Dim chave As String = ""
            Dim tp_arrecadacao As String = ""

            Dim lay_lote As String = ""

            'AQUI NOVO LAYOUT
            Dim dset As New DataSet
            ' tipo_arr is concatenated into the SQL as an integer. If no row has that id, Rows(0)
            ' throws and the function returns "Erro na Importação".
            Dim cmdds As New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & tipo_arr & "", conn)
            cmdds.Fill(dset)
            Dim dRow = dset.Tables(0).Rows(0)
            banc = dRow("banc").ToString
            conv = dRow("convenio_cedente").ToString
            ag = dRow("agencia").ToString
            cont = dRow("conta").ToString
            cart = dRow("carteira").ToString
            rec_apos = dRow("recebe_aposvencto").ToString
            ver_layout_arq = dRow("ver_layout_arq").ToString
            lay_lote = dRow("segmento").ToString
            ver_layout_lot = dRow("ver_layout_lot").ToString
            tp_arrecadacao = dRow("tipo").ToString
            ' chaveAleatoria may be NULL, in which case chave stays "".
            If IsDBNull(dRow("chaveAleatoria")) = False Then
                chave = dRow("chaveAleatoria").ToString
            End If

            'LAYOUT HIBRIDO REMESSA ANTIGA
            If banc = "001" And (tp_arrecadacao = "Cobrança Sem Registro" Or tp_arrecadacao = "Cob. Simples Com Registro 17/19") And lay_lote = "HIBRIDO" Then
                ' If the file is missing, nothing is read and msg stays "", so the function
                ' returns an empty string.
                If System.IO.File.Exists(CAMINHO_ARQUIVO) Then
                    reader = New StreamReader(CAMINHO_ARQUIVO)
                    linha = reader.ReadLine
                    ' In VB, comparing a String with Nothing treats Nothing as "", so the loop
                    ' stops at the end of the file and also at the first empty line.
                    Do Until linha = Nothing
                        'segui a ordem do arquivo,
                        'Mid (variavel,posição inicial,numero de posições)
                        'registro detalhe T
                        'registro detalhe Y
                        If CDbl(Mid(linha, 8, 1)) = 0 Then
                            ' A header must carry "2" at position 143; any other value rejects the
                            ' whole file.
                            If Mid(linha, 143, 1) = "2" Then
                                'REGISTRO HEADER

                                banco = Trim(Mid(linha, 1, 3))
                                'VERIFICA SE O ARQUIVO CONFERE COM O CONVENIO DO BENEFICIARIO
                                convenio = Trim(Mid(linha, 33, 9))
                                ' The six-character field is converted implicitly to Integer, so
                                ' "000042" becomes 42.
                                seq = Trim(Mid(linha, 158, 6))
                                ' The comparison is numeric, so leading zeros are ignored: header
                                ' "001234567" matches a stored convenio of "1234567". A
                                ' non-numeric value on either side throws and ends in the generic
                                ' error.
                                If CInt(convenio) <> CInt(conv) Then
                                    msg = "Erro - Convênio Diferente do Tipo de Arrecadação Selecionado!"
                                    ' Exit Function still runs the Finally block, so the reader is
                                    ' closed on this early return.
                                    Importar = msg
                                    Exit Function
                                End If
                            Else
                                msg = "Erro - Arquivo Inálido!"
                                Importar = msg
                                Exit Function
                            End If
                        End If
                        'verifica o registro T
                        If CDbl(Mid(linha, 8, 1)) = 3 And Mid(linha, 14, 1) = "T" And Mid(linha, 16, 2) = "02" Then
                            nossonumero = Trim(Mid(linha, 45, 10))
                            nossonumero_bw = Trim(Mid(linha, 59, 15))
                            ' The date is rebuilt as day/month/year text and converted implicitly.
                            ' For example, "15032024" at positions 74-81 becomes "15/03/2024",
                            ' which relies on the current culture reading the day first.
                            vencimento = Mid(linha, 74, 2) & "/" & Mid(linha, 76, 2) & "/" & Mid(linha, 78, 4)
                            ' Thirteen integer digits and two decimals are joined with a comma.
                            ' For example, "0000000000150" and "75" give "0000000000150,75", which
                            ' CDec reads as 150.75 under a culture whose decimal separator is the
                            ' comma.
                            valor = CDec(Mid(linha, 82, 13) + "," + Mid(linha, 95, 2))
                            valortit = CDec(Mid(linha, 199, 13) + "," + Mid(linha, 212, 2))
                            controle_ocorrencia = Trim(Mid(linha, 214, 10))
                        End If
                        ' In this path a Y line is recognised by code "00"; the general path uses
                        ' "02", and its fields start one column later.
                        If CDbl(Mid(linha, 8, 1)) = 3 And Mid(linha, 14, 1) = "Y" And Mid(linha, 16, 2) = "00" Then
                            url_qrcode = Trim(Mid(linha, 81, 77))
                            txid_qrcode = Trim(Mid(linha, 158, 35))
                            'MONTA QR CODE PIX
                            If banco = "748" Then
                                ' For bank 748, the text from the line is placed between a fixed
                                ' prefix and suffix. The CRC16-CCITT of the whole result is then
                                ' appended as four uppercase hex digits; X4 pads, so 0x0A3F gives
                                ' "0A3F".
                                url_qrcode = "00020126910014br.gov.bcb.pix2569" & url_qrcode & "5204000053039865802BR5903PIX6006Cidade62070503***6304"
                                Dim textToCalculate As String = url_qrcode
                                Dim crc16 As UInt16 = CalculateCRC16CCITT(textToCalculate)
                                ' Formata o CRC16-CCITT como uma string hexadecimal
                                Dim crcResult As String = $"CRC16-CCITT: {crc16:X4}"
                                ' Adiciona o CRC16 ao final do código PIX
                                Dim hexCRC16 As String = $"{crc16:X4}"
                                url_qrcode = url_qrcode & hexCRC16
                            End If
                            ' The same wrapping, with different fixed text, is applied for bank
                            ' 001 only when CadSis.WkCodFirma is 15; otherwise the line's text is
                            ' kept as read.
                            If banco = "001" And CadSis.WkCodFirma = 15 Then
                                url_qrcode = "00020101021226900014br.gov.bcb.pix2568" & url_qrcode & "5204000053039865406298.495802BR5920ORGAO PUBLICO MODELO6007EXEMPLO62070503***6304"
                                Dim textToCalculate As String = url_qrcode
                                Dim crc16 As UInt16 = CalculateCRC16CCITT(textToCalculate)
                                ' Formata o CRC16-CCITT como uma string hexadecimal
                                Dim crcResult As String = $"CRC16-CCITT: {crc16:X4}"
                                ' Adiciona o CRC16 ao final do código PIX
                                Dim hexCRC16 As String = $"{crc16:X4}"
                                url_qrcode = url_qrcode & hexCRC16
                            End If
                            ' Marks that Y data for the current title is present; together with
                            ' valor > 0, this gates the insert.
                            resultadoResult = "S"
                        End If

                        ' A U line with code "02" sets the pagamento flag, and the record type at
                        ' position 8 is not checked here.
                        If Mid(linha, 14, 1) = "U" And Mid(linha, 16, 2) = "02" Then
                            pagamento = "S"
                        End If
                        If banco = "001" Then
                            'MOVIMENTO TABELA RETORNO BRASIL
                            If CDbl(Mid(linha, 8, 1)) = 3 And Mid(linha, 14, 1) = "T" And pagamento = "S" Or CDbl(Mid(linha, 8, 1)) = 3 And Mid(linha, 14, 1) = "Y" And Mid(linha, 16, 2) = "00" Then
                                If valor > 0 And resultadoResult = "S" Then
                                    'AQUI COMEÇA O BB
                                    Result = GravaRegistroDetalhe(banco, seq, convenio, nossonumero, valortit, nossonumero_bw, valor, vencimento, controle_ocorrencia, url_qrcode, txid_qrcode, NOME_ARQUIVO)
                                    ' Resetting valor, the flags and url_qrcode keeps a later line
                                    ' from saving the same title twice. nossonumero, vencimento
                                    ' and txid_qrcode are simply overwritten by the next T and Y
                                    ' lines.
                                    valor = 0
                                    pagamento = ""
                                    resultadoResult = ""
                                    url_qrcode = ""
                                    If Result = "" Then geraarquivo += 1
                                    If Result <> "" Then
                                        ' Positions 9-13 are shown to point the user at the
                                        ' failing record; the loop continues, and that title is
                                        ' not counted.
                                        MsgBox(Result & " " & "Linha:" & " " & Mid(linha, 9, 5))
                                    End If
                                End If
                            End If
                        Else
                            'MOVIMENTO OUTROS BANCOS
                            If CDbl(Mid(linha, 8, 1)) = 3 And Mid(linha, 14, 1) = "T" And pagamento = "S" Or CDbl(Mid(linha, 8, 1)) = 3 And Mid(linha, 14, 1) = "Y" And Mid(linha, 16, 2) = "02" Then
                                If valor > 0 And resultadoResult = "S" Then
                                    Result = GravaRegistroDetalhe(banco, seq, convenio, nossonumero, valortit, nossonumero_bw, valor, vencimento, controle_ocorrencia, url_qrcode, txid_qrcode, NOME_ARQUIVO)
                                    valor = 0
                                    pagamento = ""
                                    resultadoResult = ""
                                    url_qrcode = ""
                                    If Result = "" Then geraarquivo += 1
                                    If Result <> "" Then
                                        MsgBox(Result & " " & "Linha:" & " " & Mid(linha, 9, 5))
                                    End If
                                End If
                            End If
                        End If
                        linha = reader.ReadLine()
                        ' DoEvents lets the form repaint and handle input between lines of a large
                        ' file.
                        My.Application.DoEvents()
                    Loop
                    ' geraarquivo counts the titles saved, so a completed import returns a number.
                    ' Errors return message text, and a missing file returns an empty string.
                    msg = geraarquivo
                    My.Application.DoEvents()
                End If
            Else
                ' The general path uses the same record recognition, but the convenio is 20
                ' characters wide and is checked by ValidarArquivo instead of numerically.
                If System.IO.File.Exists(CAMINHO_ARQUIVO) Then
                    reader = New StreamReader(CAMINHO_ARQUIVO)
                    linha = reader.ReadLine
                    Do Until linha = Nothing
                        'segui a ordem do arquivo,
                        'Mid (variavel,posição inicial,numero de posições)
                        'registro detalhe T
                        'registro detalhe Y
                        If CDbl(Mid(linha, 8, 1)) = 0 Then
                            If Mid(linha, 143, 1) = "2" Then
                                'REGISTRO HEADER

                                banco = Trim(Mid(linha, 1, 3))
                                'VERIFICA SE O ARQUIVO CONFERE COM O CONVENIO DO BENEFICIARIO
                                convenio = Trim(Mid(linha, 33, 20))
                                seq = Trim(Mid(linha, 158, 6))
                                ' ValidarArquivo compares the header's bank code and convenio as
                                ' exact text, so leading zeros must match the stored values.
                                If ValidarArquivo(tipo_arr, banco, convenio) = "N" Then
                                    msg = "Erro - Convênio Diferente do Tipo de Arrecadação Selecionado!"
                                    Importar = msg
                                    Exit Function
                                End If
                            Else
                                msg = "Erro - Arquivo Inálido!"
                                Importar = msg
                                Exit Function
                            End If
                        End If
                        'verifica o registro T
                        If CDbl(Mid(linha, 8, 1)) = 3 And Mid(linha, 14, 1) = "T" And Mid(linha, 16, 2) = "02" Then
                            ' Here the nosso número spans 20 characters starting at position 38,
                            ' instead of 10 starting at 45.
                            nossonumero = Trim(Mid(linha, 38, 20))
                            nossonumero_bw = Trim(Mid(linha, 59, 15))
                            vencimento = Mid(linha, 74, 2) & "/" & Mid(linha, 76, 2) & "/" & Mid(linha, 78, 4)
                            valor = CDec(Mid(linha, 82, 13) + "," + Mid(linha, 95, 2))
                            valortit = CDec(Mid(linha, 199, 13) + "," + Mid(linha, 212, 2))
                            controle_ocorrencia = Trim(Mid(linha, 214, 10))
                        End If
                        If CDbl(Mid(linha, 8, 1)) = 3 And Mid(linha, 14, 1) = "Y" And Mid(linha, 16, 2) = "02" Then
                            url_qrcode = Trim(Mid(linha, 82, 77))
                            txid_qrcode = Trim(Mid(linha, 159, 35))
                            ' banco is a String compared with the number 748, so it is converted
                            ' numerically: "748" matches, and a non-numeric bank code throws into
                            ' the generic error.
                            If banco = 748 Then
                                url_qrcode = "00020126910014br.gov.bcb.pix2569" & url_qrcode & "5204000053039865802BR5903PIX6006Cidade62070503***6304"
                                Dim textToCalculate As String = url_qrcode
                                Dim crc16 As UInt16 = CalculateCRC16CCITT(textToCalculate)
                                ' Formata o CRC16-CCITT como uma string hexadecimal
                                Dim crcResult As String = $"CRC16-CCITT: {crc16:X4}"
                                ' Adiciona o CRC16 ao final do código PIX
                                Dim hexCRC16 As String = $"{crc16:X4}"
                                url_qrcode = url_qrcode & hexCRC16
                            End If
                            resultadoResult = "S"
                        End If
                        If Mid(linha, 14, 1) = "U" And Mid(linha, 16, 2) = "02" Then
                            pagamento = "S"
                        End If
                        ' The precedence is the same as in the hybrid path. With no split by bank,
                        ' a title is saved on its Y "02" line once a positive valor and the Y data
                        ' are present.
                        If CDbl(Mid(linha, 8, 1)) = 3 And Mid(linha, 14, 1) = "T" And pagamento = "S" Or CDbl(Mid(linha, 8, 1)) = 3 And Mid(linha, 14, 1) = "Y" And Mid(linha, 16, 2) = "02" Then
                            If valor > 0 And resultadoResult = "S" Then
                                Result = GravaRegistroDetalhe(banco, seq, convenio, nossonumero, valortit, nossonumero_bw, valor, vencimento, controle_ocorrencia, url_qrcode, txid_qrcode, NOME_ARQUIVO)
                                valor = 0
                                pagamento = ""
                                resultadoResult = ""
                                url_qrcode = ""
                                If Result = "" Then geraarquivo += 1
                                If Result <> "" Then
                                    MsgBox(Result & " " & "Linha:" & " " & Mid(linha, 9, 5))
                                End If
                            End If
                        End If
                        linha = reader.ReadLine()
                        My.Application.DoEvents()
                    Loop
                    ' geraarquivo is a Double, so assigning it to the String gives its plain text;
                    ' for example, 3 becomes "3".
                    msg = geraarquivo
                    My.Application.DoEvents()
                End If
            End If
            Importar = msg

        Catch ex As Exception
            ' Any exception, including a bad digit, date or decimal in a line, discards the count;
            ' rows already inserted stay in the table.
            Return "Erro na Importação"
        Finally
            ' Runs on every exit, including the early Exit Function returns, so the reader is
            ' closed whenever it was opened.
            If reader IsNot Nothing Then
                reader.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns "S" only when both the bank code and the convenio of the given collection type equal
    ''' the header values.
    ''' </summary>
    Public Function ValidarArquivo(ByVal TipoArrecadacao As Integer, ByVal banco As String, ByVal convenio As String)
        Try
            Dim resp As String = "S"
            Dim ds As New DataSet
            ' Fill manages conn by itself; if the id has no row, Rows(0) throws and the Catch path
            ' runs.
            Dim cmdds As New SqlDataAdapter("SELECT dbo.tb_cadbanc.banco, dbo.tb_tipo_arrecadacao.convenio_cedente, dbo.tb_tipo_arrecadacao.id FROM dbo.tb_tipo_arrecadacao INNER JOIN dbo.tb_cadbanc ON dbo.tb_tipo_arrecadacao.banco = dbo.tb_cadbanc.id where dbo.tb_tipo_arrecadacao.id = " & TipoArrecadacao & "", conn)
            cmdds.Fill(ds)
            Dim dRow = ds.Tables(0).Rows(0)
            If IsDBNull(dRow("banco")) = False Then
                If dRow("banco").ToString <> banco Then
                    resp = "N"
                End If
            Else
                ' A NULL column can never equal a header value, so it counts as a mismatch and
                ' rejects the file.
                resp = "N"
            End If
            If IsDBNull(dRow("convenio_cedente")) = False Then
                If dRow("convenio_cedente").ToString <> convenio Then
                    resp = "N"
                End If
            Else
                resp = "N"
            End If
            Return resp
        Catch ex As Exception
            MsgBox("Erro na Data do Credito!")
            ' On error the result is DBNull.Value, which is neither "S" nor "N".
            ValidarArquivo = DBNull.Value
        End Try
    End Function

End Class
