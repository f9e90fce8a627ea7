Imports System.Data.SqlClient
Imports System.IO
Public Class dbRetornoRemessa
    ''' <summary>
    ''' Clears the chosen file path, removes the collection-type selection by setting SelectedValue
    ''' to -1, and turns the import button back on so another file can be picked.
    ''' </summary>
    Public Sub Limpar()
        FrmRetornoRemessa.TxtArquivo.Text = ""
        FrmRetornoRemessa.CmbBanco.SelectedValue = -1
        FrmRetornoRemessa.btnImportarDaf.Enabled = True
    End Sub
    ''' <summary>
    ''' Fills CmbBanco with the collection types whose type name is one of two fixed values or whose
    ''' carteira is 'RG'. Each entry's id is the tb_tipo_arrecadacao key that Importar and
    ''' ValidarArquivo later look up. Any failure shows a message, and the list stays as it was.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            ' The display text joins bank code, bank description, type and convenio with the SQL +
            ' operator. In SQL Server a NULL in any of these parts makes the whole nomeadd NULL
            ' for that row.
            Dim da As New SqlClient.SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo + ' - ' + tb_tipo_arrecadacao.convenio_cedente as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id where (tb_tipo_arrecadacao.tipo='Cob. Reg. 240 Posições Santander' or tb_tipo_arrecadacao.tipo='Cob. Simples Com Registro 17/19' or tb_tipo_arrecadacao.carteira = 'RG') and (tb_tipo_arrecadacao.inativo <> 'S' OR tb_tipo_arrecadacao.inativo IS NULL)  order by tb_cadbanc.descricao", conn)
            Dim dt As New DataSet
            da.Fill(dt)
            FrmRetornoRemessa.CmbBanco.DataSource = dt.Tables(0).DefaultView
            FrmRetornoRemessa.CmbBanco.DisplayMember = "nomeadd"
            FrmRetornoRemessa.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox("Erro ao carregar os tipos de arrecadação! " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Counts the tb_retorno_remessa rows already recorded under this file name, so a nonzero
    ''' result means the name was imported before. Any exception shows its message and returns 1,
    ''' so the name is treated as already imported.
    ''' </summary>
    Public Function Verificar_Arquivo(ByVal nome As String)
        Try
            Dim command As SqlClient.SqlCommand
            command = New SqlClient.SqlCommand("", conn)
            conn.Close()
            command.CommandText = "SELECT COUNT(*) FROM tb_retorno_remessa WHERE nome_arquivo = @nome"
            command.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
            conn.Open()
            Return command.ExecuteScalar()
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 1
        End Try
    End Function
    ''' <summary>
    ''' Inserts one paid title into tb_retorno_remessa. It stamps the current time and WkCodUsuario
    ''' as the import date and user. It returns an empty string on success and a fixed error text on
    ''' any failure, and Importar tests exactly that to decide whether to show a message.
    ''' </summary>
    Public Function GravaRegistroDetalhe(ByVal banco As String, ByVal sequencial_remessa As Integer, ByVal convenio As String, ByVal nossonumero As String, ByVal tarifa_custas As Decimal, ByVal nossonumero_bw As String, ByVal valor_titulo As Decimal, ByVal vencimento As Date, ByVal ocorrencia As String, ByVal url_qrcode As String, ByVal txid_qrcode As String, ByVal nome_arquivo As String)
        Try
            Dim command As SqlClient.SqlCommand
            command = New SqlClient.SqlCommand("", conn)
            command.CommandText = "INSERT INTO tb_retorno_remessa(data_importacao,usuario_importacao,banco,sequencial_remessa,convenio,nossonumero,tarifa_custas,nossonumero_bw,valor_titulo,vencimento,ocorrencia,url_qrcode,txid_qrcode,nome_arquivo) VALUES(@data_importacao,@usuario_importacao,@banco,@sequencial_remessa,@convenio,@nossonumero,@tarifa_custas,@nossonumero_bw,@valor_titulo,@vencimento,@ocorrencia,@url_qrcode,@txid_qrcode,@nome_arquivo)"
            command.Parameters.Add("@data_importacao", SqlDbType.DateTime).Value = Now
            command.Parameters.Add("@usuario_importacao", SqlDbType.Int).Value = WkCodUsuario
            command.Parameters.Add("@banco", SqlDbType.VarChar).Value = banco
            command.Parameters.Add("@sequencial_remessa", SqlDbType.Int).Value = sequencial_remessa
            command.Parameters.Add("@convenio", SqlDbType.VarChar).Value = convenio
            command.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = nossonumero
            command.Parameters.Add("@tarifa_custas", SqlDbType.Decimal).Value = tarifa_custas
            command.Parameters.Add("@nossonumero_bw", SqlDbType.VarChar).Value = nossonumero_bw
            command.Parameters.Add("@valor_titulo", SqlDbType.Decimal).Value = valor_titulo
            command.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            command.Parameters.Add("@ocorrencia", SqlDbType.VarChar).Value = ocorrencia
            command.Parameters.Add("@url_qrcode", SqlDbType.VarChar).Value = url_qrcode
            command.Parameters.Add("@txid_qrcode", SqlDbType.VarChar).Value = txid_qrcode
            command.Parameters.Add("@nome_arquivo", SqlDbType.VarChar).Value = nome_arquivo
            ' Opens the shared connection only if it is closed, then closes it after the insert,
            ' so each detail row is committed on its own with no enclosing transaction.
            If conn.State = ConnectionState.Closed Then conn.Open()
            command.ExecuteNonQuery()
            conn.Close()
            command = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro na Gravação da Tabela Detalhes!"
        End Try
    End Function
    ''' <summary>
    ''' Reads a 240-position return file line by line and writes one row per paid title through
    ''' GravaRegistroDetalhe. It returns an error text, "Erro na Importação" for any exception, or
    ''' the wkBaixados value as text on a normal finish. If the file does not exist, neither branch
    ''' runs and the empty wkMsg is returned.
    ''' </summary>
    Public Function Importar(ByVal NOME_ARQUIVO As String, ByVal CAMINHO_ARQUIVO As String, ByVal tipo_arr As Integer)
        Dim ler As StreamReader = Nothing
        Try
            Dim wkMsr As String = ""
            Dim wkBaixados As Double = 0
            Dim wkMsg As String = ""
            Dim lerstring As String
            Dim wkSegmento As String = ""
            Dim WkPago As String = ""
            Dim Wkbanco As String = ""
            Dim WkBancoArq As String = ""
            Dim WKConvenio As String = ""
            Dim WkConvenioArq As String = ""
            Dim WkAgencia As String = ""
            Dim WkSequencial As Integer = 0
            Dim WkConta As String = ""
            Dim WKCarteira As String = ""
            Dim WKVENCTO As String = ""
            Dim VerLayoutArq As String = ""
            Dim verLayoutLot As String = ""
            Dim WkRecebeAposVencto As Object
            Dim WkNossoNumero As String = ""
            Dim WkNumDoc As String = ""
            Dim WkOcorrencia As String = ""
            Dim WkValor As Decimal = 0
            Dim WkPagamento As Date
            Dim WkDescontos As Decimal = 0
            Dim wkBora As String = ""

            Dim wkQRCODE As String = ""
            Dim wkLINKQRCODE As String = ""
            Dim WKtipoarrecadacao As String = ""
            Dim wkchave As String = ""

            Dim ds As New DataSet
            ' tipo_arr is an Integer, so only digits are joined into the query. Rows(0) below
            ' throws when no type has this id, and the catch turns that into "Erro na Importação".
            Dim da As New SqlClient.SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & tipo_arr & "", conn)
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            Wkbanco = row.Item("banc").ToString
            WKConvenio = row.Item("convenio_cedente").ToString
            WkAgencia = row.Item("agencia").ToString
            WkConta = row.Item("conta").ToString
            WKCarteira = row.Item("carteira").ToString
            WkRecebeAposVencto = row.Item("recebe_aposvencto").ToString
            VerLayoutArq = row.Item("ver_layout_arq").ToString
            wkSegmento = row.Item("segmento").ToString
            verLayoutLot = row.Item("ver_layout_lot").ToString
            WKtipoarrecadacao = row.Item("tipo").ToString
            ' wkchave stays empty when chaveAleatoria is NULL.
            If Not IsDBNull(row.Item("chaveAleatoria")) Then
                wkchave = row.Item("chaveAleatoria").ToString
            End If
            ' This branch runs only for bank code 001 with one of these two type names and
            ' segmento "HIBRIDO". Every other collection type takes the generic branch, which uses
            ' different column positions.
            If Wkbanco = "001" And (WKtipoarrecadacao = "Cobrança Sem Registro" Or WKtipoarrecadacao = "Cob. Simples Com Registro 17/19") And wkSegmento = "HIBRIDO" Then
                If IO.File.Exists(CAMINHO_ARQUIVO) Then
                    ler = New StreamReader(CAMINHO_ARQUIVO)
                    lerstring = ler.ReadLine
                    ' ReadLine returns Nothing at end of file. Because VB treats Nothing and "" as
                    ' equal here, a blank line also ends the loop early.
                    Do While lerstring <> vbNullString
                        ' A line with 0 at position 8 is the file header. It must carry "2" at
                        ' position 143, or the import stops before anything is written.
                        If Mid(lerstring, 8, 1) = 0 Then
                            If Mid(lerstring, 143, 1) <> "2" Then
                                wkMsg = "Erro - Arquivo Inálido!"
                                Return wkMsg
                            End If
                            WkBancoArq = Trim(Mid(lerstring, 1, 3))
                            ' Here the convenio is 9 characters from position 33 and is compared
                            ' as integers, so leading zeros don't matter: "001234567" matches a
                            ' registered "1234567". A non-numeric value makes CInt throw, which
                            ' ends in "Erro na Importação".
                            WkConvenioArq = Trim(Mid(lerstring, 33, 9))
                            WkSequencial = CInt(Trim(Mid(lerstring, 158, 6)))
                            If CInt(WkConvenioArq) <> CInt(WKConvenio) Then
                                wkMsg = "Erro - Convênio Diferente do Tipo de Arrecadação Selecionado!"
                                Return wkMsg
                            End If
                        End If
                        ' Segment T with movement code 02 holds the title data. These values are
                        ' kept across lines until a later line triggers the write.
                        If Mid(lerstring, 8, 1) = 3 And Mid(lerstring, 14, 1) = "T" And Mid(lerstring, 16, 2) = "02" Then
                            WkNumDoc = Trim(Mid(lerstring, 45, 10))
                            WkNossoNumero = Trim(Mid(lerstring, 59, 15))
                            ' Positions 74-81 hold day, month and year. They are rebuilt as
                            ' day/month/year text for CDate, so parsing follows the current
                            ' culture's date order.
                            WkPagamento = CDate(Mid(lerstring, 74, 2) & "/" & Mid(lerstring, 76, 2) & "/" & Mid(lerstring, 78, 4))
                            ' 13 integer digits and 2 decimals are joined with a comma. For
                            ' example, "0000000015000" and "75" give "0000000015000,75", which is
                            ' 15000.75 only where the current culture uses a comma as the decimal
                            ' separator.
                            WkValor = CDec(Mid(lerstring, 82, 13) & "," & Mid(lerstring, 95, 2))
                            WkDescontos = CDec(Mid(lerstring, 199, 13) & "," & Mid(lerstring, 212, 2))
                            WkOcorrencia = Trim(Mid(lerstring, 214, 10))
                        End If
                        ' In this branch, segment Y carries the QR data only when its movement
                        ' code is 00. The text from positions 81-157 and 158-192 is kept, and
                        ' WkPago is set, which allows the write.
                        If Mid(lerstring, 8, 1) = 3 And Mid(lerstring, 14, 1) = "Y" And Mid(lerstring, 16, 2) = "00" Then
                            wkQRCODE = Trim(Mid(lerstring, 81, 77))
                            wkLINKQRCODE = Trim(Mid(lerstring, 158, 35))
                            ' For bank 748, the file's QR fragment is wrapped in a fixed prefix
                            ' and suffix. The four uppercase hex digits of CalculateCRC16CCITT,
                            ' computed over the whole wrapped text, are then appended to it.
                            If WkBancoArq = "748" Then
                                wkQRCODE = "00020126910014br.gov.bcb.pix2569" + wkQRCODE + "5204000053039865802BR5903PIX6006Cidade62070503***6304"
                                ' Prepara o código para calcular o CRC do campo 63 completo
                                Dim payloadWithoutCRC As String = wkQRCODE
                                Dim crc16 As UShort = CalculateCRC16CCITT(payloadWithoutCRC)
                                Dim crcHex As String = $"CRC16-CCITT: {crc16:X4}"
                                Dim crcHexString As String = $"{crc16:X4}"
                                wkQRCODE += crcHexString
                            End If
                            ' When the file's bank is 001 and CadSis.WkCodFirma equals 15, a
                            ' different fixed prefix and suffix are used, with the same CRC step
                            ' appended afterwards.
                            If WkBancoArq = "001" And CadSis.WkCodFirma = 15 Then
                                wkQRCODE = "00020101021226900014br.gov.bcb.pix2568" + wkQRCODE + "5204000053039865406298.495802BR5920ENTIDADE EXEMPLO 0016007CIDADEX62070503***6304"
                                ' Prepara o código para calcular o CRC do campo 63 completo
                                Dim payloadWithoutCRC As String = wkQRCODE
                                Dim crc16 As UShort = CalculateCRC16CCITT(payloadWithoutCRC)
                                Dim crcHex As String = $"CRC16-CCITT: {crc16:X4}"
                                Dim crcHexString As String = $"{crc16:X4}"
                                wkQRCODE += crcHexString
                            End If
                            WkPago = "S"
                        End If
                        ' Segment U with code 02 only raises the wkBora flag. It lets the next T
                        ' line trigger a write, and it is checked without looking at the record
                        ' type at position 8.
                        If Mid(lerstring, 14, 1) = "U" And Mid(lerstring, 16, 2) = "02" Then
                            wkBora = "S"
                        End If
                        ' The write trigger depends on the bank code read from the header, so the
                        ' header line has to come before any detail line.
                        If WkBancoArq = "001" Then
                            ' And binds tighter than Or, so a write is tried either on a T line
                            ' after a U flag or on a Y line with code 00. It happens only when a T
                            ' line has left a positive value and a Y line has set WkPago.
                            If Mid(lerstring, 8, 1) = 3 And Mid(lerstring, 14, 1) = "T" And wkBora = "S" Or Mid(lerstring, 8, 1) = 3 And Mid(lerstring, 14, 1) = "Y" And Mid(lerstring, 16, 2) = "00" Then
                                ' The arguments place WkNumDoc in nossonumero, WkDescontos in
                                ' tarifa_custas, WkNossoNumero in nossonumero_bw, wkQRCODE in
                                ' url_qrcode and wkLINKQRCODE in txid_qrcode.
                                If WkValor > 0 And WkPago = "S" Then
                                    ' Registra as baixas
                                    WkMsr = GravaRegistroDetalhe(WkBancoArq, WkSequencial, WkConvenioArq, WkNumDoc, WkDescontos, WkNossoNumero,
                                                                 WkValor, WkPagamento, WkOcorrencia, wkQRCODE, wkLINKQRCODE, NOME_ARQUIVO)
                                    ' Resetting the value, flags and QR text means the same title
                                    ' is written once. A second Y line without a new T finds
                                    ' WkValor at 0 and writes nothing.
                                    WkValor = 0
                                    wkBora = ""
                                    WkPago = ""
                                    wkQRCODE = ""
                                    If WkMsr = "" Then wkBaixados += 1
                                    If WkMsr <> "" Then
                                        ' Positions 9-13 hold the record's sequence number in the
                                        ' lot, which identifies the failing line. Reading then
                                        ' continues with the next line.
                                        MsgBox(WkMsr & " Linha: " & Mid(lerstring, 9, 5))
                                    End If
                                End If
                            End If
                        Else
                            If Mid(lerstring, 8, 1) = 3 And Mid(lerstring, 14, 1) = "T" And wkBora = "S" Or Mid(lerstring, 8, 1) = 3 And Mid(lerstring, 14, 1) = "Y" And Mid(lerstring, 16, 2) = "02" Then
                                If WkValor > 0 And WkPago = "S" Then
                                    ' Registra as baixas
                                    WkMsr = GravaRegistroDetalhe(WkBancoArq, WkSequencial, WkConvenioArq, WkNumDoc, WkDescontos, WkNossoNumero,
                                                                 WkValor, WkPagamento, WkOcorrencia, wkQRCODE, wkLINKQRCODE, NOME_ARQUIVO)
                                    WkValor = 0
                                    wkBora = ""
                                    WkPago = ""
                                    wkQRCODE = ""
                                    If WkMsr = "" Then wkBaixados += 1
                                    If WkMsr <> "" Then
                                        MsgBox(WkMsr & " Linha: " & Mid(lerstring, 9, 5))
                                    End If
                                End If
                            End If
                        End If
                        lerstring = ler.ReadLine
                        ' DoEvents lets the form repaint and respond while large files are read.
                        My.Application.DoEvents()
                    Loop
                    ' The Double is converted to text for the return value, which is never one of
                    ' the error messages.
                    wkMsg = wkBaixados
                    My.Application.DoEvents()
                End If
            Else
                If IO.File.Exists(CAMINHO_ARQUIVO) Then
                    ler = New StreamReader(CAMINHO_ARQUIVO)
                    lerstring = ler.ReadLine
                    Do While lerstring <> vbNullString
                        ' The generic branch applies the same header rule but reads a 20-character
                        ' convenio. ValidarArquivo then compares it as exact text, together with
                        ' the bank code.
                        If Mid(lerstring, 8, 1) = 0 Then
                            If Mid(lerstring, 143, 1) <> "2" Then
                                wkMsg = "Erro - Arquivo Inálido!"
                                Return wkMsg
                            End If
                            WkBancoArq = Trim(Mid(lerstring, 1, 3))
                            WkConvenioArq = Trim(Mid(lerstring, 33, 20))
                            WkSequencial = CInt(Trim(Mid(lerstring, 158, 6)))
                            If ValidarArquivo(tipo_arr, WkBancoArq, WkConvenioArq) = "N" Then
                                wkMsg = "Erro - Convênio Diferente do Tipo de Arrecadação Selecionado!"
                                Return wkMsg
                            End If
                        End If
                        If Mid(lerstring, 8, 1) = 3 And Mid(lerstring, 14, 1) = "T" And Mid(lerstring, 16, 2) = "02" Then
                            ' Here the document number spans positions 38-57, wider than the 45-54
                            ' range used in the hybrid branch.
                            WkNumDoc = Trim(Mid(lerstring, 38, 20))
                            WkNossoNumero = Trim(Mid(lerstring, 59, 15))
                            WkPagamento = CDate(Mid(lerstring, 74, 2) & "/" & Mid(lerstring, 76, 2) & "/" & Mid(lerstring, 78, 4))
                            WkValor = CDec(Mid(lerstring, 82, 13) & "," & Mid(lerstring, 95, 2))
                            WkDescontos = CDec(Mid(lerstring, 199, 13) & "," & Mid(lerstring, 212, 2))
                            WkOcorrencia = Trim(Mid(lerstring, 214, 10))
                        End If
                        ' Here segment Y uses movement code 02, and its QR fields sit one position
                        ' later, at 82-158 and 159-193.
                        If Mid(lerstring, 8, 1) = 3 And Mid(lerstring, 14, 1) = "Y" And Mid(lerstring, 16, 2) = "02" Then
                            wkQRCODE = Trim(Mid(lerstring, 82, 77))
                            wkLINKQRCODE = Trim(Mid(lerstring, 159, 35))
                            If WkBancoArq = 748 Then
                                wkQRCODE = "00020126910014br.gov.bcb.pix2569" + wkQRCODE + "5204000053039865802BR5903PIX6006Cidade62070503***6304"
                                ' Prepara o código para calcular o CRC do campo 63 completo
                                Dim payloadWithoutCRC As String = wkQRCODE
                                Dim crc16 As UShort = CalculateCRC16CCITT(payloadWithoutCRC)
                                Dim crcHex As String = $"CRC16-CCITT: {crc16:X4}"
                                Dim crcHexString As String = $"{crc16:X4}"
                                wkQRCODE += crcHexString
                            End If
                            WkPago = "S"
                        End If
                        If Mid(lerstring, 14, 1) = "U" And Mid(lerstring, 16, 2) = "02" Then
                            wkBora = "S"
                        End If
                        ' The same grouping as the hybrid branch applies, except that the Y
                        ' trigger is code 02. This lets a Y-02 line both capture its QR data and
                        ' write the title in the same iteration.
                        If Mid(lerstring, 8, 1) = 3 And Mid(lerstring, 14, 1) = "T" And wkBora = "S" Or Mid(lerstring, 8, 1) = 3 And Mid(lerstring, 14, 1) = "Y" And Mid(lerstring, 16, 2) = "02" Then
                            If WkValor > 0 And WkPago = "S" Then
                                ' Registra as baixas
                                WkMsr = GravaRegistroDetalhe(WkBancoArq, WkSequencial, WkConvenioArq, WkNumDoc, WkDescontos, WkNossoNumero,
                                                             WkValor, WkPagamento, WkOcorrencia, wkQRCODE, wkLINKQRCODE, NOME_ARQUIVO)
                                WkValor = 0
                                wkBora = ""
                                WkPago = ""
                                wkQRCODE = ""
                                If WkMsr = "" Then wkBaixados += 1
                                If WkMsr <> "" Then
                                    MsgBox(WkMsr & " Linha: " & Mid(lerstring, 9, 5))
                                End If
                            End If
                        End If
                        lerstring = ler.ReadLine
                        My.Application.DoEvents()
                    Loop
                    wkMsg = wkBaixados
                    My.Application.DoEvents()
                End If
            End If
            Return wkMsg
        Catch ex As Exception
            ' Rows already inserted before the failure stay in the table, because each insert was
            ' executed and committed on its own.
            Return "Erro na Importação"
        Finally
            If ler IsNot Nothing Then ler.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns "S" only when the type's bank code and convenio_cedente both equal the file's values
    ''' exactly as text, so differing leading zeros or padding give "N". A NULL in either column
    ''' also gives "N".
    ''' </summary>
    Public Function ValidarArquivo(ByVal TipoArrecadacao As Integer, ByVal banco As String, ByVal convenio As String)
        Try
            Dim WkStatus As String = "S"
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("SELECT dbo.tb_cadbanc.banco, dbo.tb_tipo_arrecadacao.convenio_cedente, dbo.tb_tipo_arrecadacao.id FROM dbo.tb_tipo_arrecadacao INNER JOIN dbo.tb_cadbanc ON dbo.tb_tipo_arrecadacao.banco = dbo.tb_cadbanc.id where dbo.tb_tipo_arrecadacao.id = " & TipoArrecadacao & "", conn)
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row.Item("banco")) Then
                If row.Item("banco").ToString <> banco Then
                    WkStatus = "N"
                End If
            Else
                WkStatus = "N"
            End If
            If Not IsDBNull(row.Item("convenio_cedente")) Then
                If row.Item("convenio_cedente").ToString <> convenio Then
                    WkStatus = "N"
                End If
            Else
                WkStatus = "N"
            End If
            Return WkStatus
        Catch ex As Exception
            ' After the message box, DBNull.Value is returned instead of "S" or "N".
            MsgBox("Erro na Data do Credito!")
            Return DBNull.Value
        End Try
    End Function
End Class
