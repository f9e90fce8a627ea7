' Backs the protest screens with SQL Server reads and writes over the shared conn, using the
' globals WkExercicio and WkCodUsuario and the default instance of FrmProtesto. The remittance
' path runs from alimentaGrid, which fills the certificate grid, through the checks that read only
' the ticked rows from Selecionadas, to GeraArquivo. GeraArquivo cuts each field to width with
' Campos, stores every record through GravarRegistro, and adds a tb_protesto_detalhe row and a log
' line for each certificate. Most writes go through Executar, which opens the connection when it
' is closed and closes it after each statement, so every statement commits by itself. The
' cancellation and log methods write rows keyed by the batch or log id that their own insert
' returned.
Imports System.Data.SqlClient
''' <summary>
''' Data class of the protest screens: FrmProtesto (remittance of debt certificates to the notaries,
''' in the notaries' 600-column layout: header 0, one transaction 1 per certificate, trailer 9),
''' FrmProtestoCancelamento (cancellation, withdrawal and authorisation batches), FrmProtestoImportacao
''' (confirmation and return files) and FrmProtestoLog. The remittance screen's grid is reached through
''' its default instance, as MdiPrincipal opens it.
''' </summary>
Public Class dbProtesto

    ' Field widths of the remittance records; they add up to 600 each.
    Private Shared ReadOnly LargHeader As Integer() = {1, 3, 40, 8, 3, 3, 3, 6, 4, 4, 4, 4, 6, 3, 7, 497, 4}
    ''' <summary>
    ''' 52 fields, filled by position from the value array built in GeraArquivo; field 11 (width 15)
    ''' takes NossoNumero and the last one (width 4) the record's sequence number.
    ''' </summary>
    Private Shared ReadOnly LargTransacao As Integer() = {1, 3, 15, 45, 45, 14, 45, 8, 20, 2, 15, 3, 11, 8, 8, 3, 14, 14, 20, 1, 1, 1, 45, 3, 14, 11, 45, 8, 20, 2,
                                                          2, 10, 1, 8, 10, 1, 8, 2, 20, 10, 6, 10, 5, 15, 3, 1, 8, 1, 1, 10, 19, 4}
    ''' <summary>
    ''' 8 fields: type 9, bearer code, company name, date, a 5-wide count, an 18-wide total in
    ''' cents, filler and the 4-wide sequence number.
    ''' </summary>
    Private Shared ReadOnly LargTrailler As Integer() = {1, 3, 40, 8, 5, 18, 521, 4}

#Region "Grade de certidões (FrmProtesto)"
    ''' <summary>
    ''' Val turns the exercise text into a number, so text that does not start with digits queries
    ''' exercise 0 and leaves the grid empty.
    ''' </summary>
    Public Sub alimentaGrid(ByVal exercicio As String)
        Dim dt As New DataTable
        ' transmitido is 'S' as soon as any tb_protesto_detalhe row exists for the certificate,
        ' whatever batch or status that row has.
        Dim da As New SqlDataAdapter("SELECT ed.certidao_exercicio, ed.certidao_numero, ed.contribuinte, c.nome, ed.sistema, ed.cadastro, ed.valor_corrigido, ed.cpf_cnpj," &
            " CASE WHEN EXISTS (SELECT 1 FROM tb_protesto_detalhe pd WHERE pd.exercicio = ed.certidao_exercicio AND pd.certidao = ed.certidao_numero) THEN 'S' ELSE 'N' END AS transmitido" &
            " FROM tb_execucao_debitos ed LEFT JOIN tb_contribuinte c ON c.codigo = ed.contribuinte" &
            " WHERE ed.certidao_exercicio = @exercicio AND ed.data_exclusao IS NULL ORDER BY ed.certidao_numero", conn)
        da.SelectCommand.Parameters.AddWithValue("@exercicio", Val(exercicio))
        da.Fill(dt)
        ' Clearing the grid drops earlier ticks, so the count shown after reloading is always 0.
        FrmProtesto.GridItens.Rows.Clear()
        For Each r As DataRow In dt.Rows
            ' Values go in by position, so their order must follow the grid's columns, which the
            ' other methods read by name (seleciona, exercicio, certidao, contribuinte,
            ' vrCorrigido, cpfcnpj, transmitido); a debtor missing from tb_contribuinte still gets
            ' a row, with an empty name after the dash.
            FrmProtesto.GridItens.Rows.Add(False, r("certidao_exercicio").ToString, r("certidao_numero").ToString, r("contribuinte").ToString & " - " & r("nome").ToString,
                                           r("sistema").ToString, r("cadastro").ToString, r("valor_corrigido").ToString, r("cpf_cnpj").ToString, r("transmitido").ToString)
        Next
        contaSelecionado()
    End Sub

    Public Sub contaSelecionado()
        ' Re-scans the grid on each call, so it must be called again after any change to the
        ' ticks.
        FrmProtesto.txtQtdeSelecionada.Text = Selecionadas().Count
    End Sub

    Public Sub MarcarTodos(ByVal opcao As Boolean)
        For Each row As DataGridViewRow In FrmProtesto.GridItens.Rows
            row.Cells("seleciona").Value = opcao
        Next
        contaSelecionado()
    End Sub

    Public Sub DesmarcaTodos()
        MarcarTodos(False)
    End Sub

    Private Function Selecionadas() As List(Of DataGridViewRow)
        ' Builds a new list from the grid's current state on every call, so each check and
        ' GeraArquivo sees the ticks as they are at that moment.
        Return (From row As DataGridViewRow In FrmProtesto.GridItens.Rows Where row.Cells("seleciona").Value = True).ToList
    End Function

    ''' <summary>"S" after a message for each ticked certificate whose debtor has no CPF (11 digits) or CNPJ (14).</summary>
    Public Function ValidaCampoCPFCNPJ() As String
        Dim resultado As String = ""
        ' The loop does not stop at the first bad document, so the user gets one message per bad
        ' certificate before the "S".
        For Each row In Selecionadas()
            Dim doc As String = row.Cells("cpfcnpj").Value.ToString
            ' Both the length and the digits are checked: "123.456.789-0" has 13 characters and
            ' fails on length, and a 14-character value with a dot fails IsNumeric only if it is
            ' not a valid number.
            If Not (doc.Length = 11 Or doc.Length = 14) Or Not IsNumeric(doc) Then
                MsgBox("CPF/CNPJ inválido na CDA: " & row.Cells("certidao").Value & "/" & row.Cells("exercicio").Value)
                resultado = "S"
            End If
        Next
        Return resultado
    End Function

    ''' <summary>"S" when a ticked certificate was already sent to protest.</summary>
    Public Function VerificaTransmitido() As String
        ' The result is "S" or "", never "N", so callers must compare against "S".
        Return If(Selecionadas().Any(Function(r) r.Cells("transmitido").Value.ToString = "S"), "S", "")
    End Function

    ''' <summary>A message (also shown) for the first ticked certificate without value, address or CEP; "" when all can go.</summary>
    Public Function ValidarGeracao() As String
        For Each row In Selecionadas()
            Dim d As DataRow = Devedor(row.Cells("exercicio").Value, row.Cells("certidao").Value)
            Dim msg As String = ""
            ' Val reads only a dot as the decimal point, so the grid's comma is swapped first:
            ' "150,75" becomes 150.75 and passes, while "0,00" becomes 0 and fails as "sem valor".
            ' A missing debtor record fails the same way.
            If d Is Nothing OrElse Val(Replace(row.Cells("vrCorrigido").Value.ToString, ",", ".")) <= 0 Then
                msg = "sem valor"
            ElseIf d("endereco").ToString.Trim = "" Then
                msg = "sem endereço do devedor"
            ElseIf d("cep").ToString.Replace("-", "").Trim.Length <> 8 Then
                msg = "sem CEP do devedor"
            End If
            If msg <> "" Then
                msg = "CDA " & row.Cells("certidao").Value & "/" & row.Cells("exercicio").Value & " " & msg & "!"
                MsgBox(msg)
                ' Only the first failing certificate is reported; the checks stop there.
                Return msg
            End If
        Next
        Return ""
    End Function

    ''' <summary>A message (also shown) for the first ticked certificate with a paid debt; "" when none is paid.</summary>
    Public Function VerificaPagamento() As String
        For Each row In Selecionadas()
            ' Runs one query per ticked row, opening and closing the connection each time.
            Dim cmd As New SqlCommand("SELECT COUNT(*) FROM tb_cadastro_financeiro WHERE ano_certidao = @ano AND numero_certidao = @numero AND NOT pagamento IS NULL", conn)
            cmd.Parameters.AddWithValue("@ano", CInt(row.Cells("exercicio").Value))
            cmd.Parameters.AddWithValue("@numero", CLng(row.Cells("certidao").Value))
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim pagos As Integer = cmd.ExecuteScalar
            conn.Close()
            If pagos > 0 Then
                Dim msg As String = "CDA " & row.Cells("certidao").Value & "/" & row.Cells("exercicio").Value & " possui pagamento!"
                MsgBox(msg)
                Return msg
            End If
        Next
        Return ""
    End Function
#End Region

#Region "Empresa"
    ''' <summary>
    ''' Re-runs BuscarEmpresa on every call and reads its first row only, so BuscaIbge,
    ''' BuscaNomePraca and BuscaCodigoBP each cost a query; a missing company row gives "".
    ''' </summary>
    Private Function Empresa(ByVal coluna As String) As String
        Dim dt As DataTable = BuscarEmpresa()
        If dt.Rows.Count = 0 Then Return ""
        Return dt.Rows(0)(coluna).ToString.Trim
    End Function

    Public Function BuscaIbge() As String
        Return Empresa("ibge_comarca")
    End Function

    Public Function BuscaNomePraca() As String
        Return Empresa("praca_protesto")
    End Function

    Public Function BuscaCodigoBP() As String
        Return Empresa("codigo_bp")
    End Function

    Public Function BuscarEmpresa() As DataTable
        Dim dt As New DataTable
        ' The company row is chosen by matching exercicio_corrente to the global WkExercicio.
        Dim da As New SqlDataAdapter("SELECT * FROM tb_empresa WHERE exercicio_corrente = @exercicio", conn)
        da.SelectCommand.Parameters.AddWithValue("@exercicio", WkExercicio)
        da.Fill(dt)
        Return dt
    End Function
#End Region

#Region "Remessa"
    Private Function Executar(ByVal sql As String, ByVal ParamArray valores() As Object) As Object
        Dim cmd As New SqlCommand(sql, conn)
        For i As Integer = 0 To valores.Length - 1
            ' A Nothing value, such as the ones Tipo returns for empty input, becomes DBNull and
            ' is stored as NULL.
            cmd.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
        Next
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim r As Object = cmd.ExecuteScalar
        conn.Close()
        Return r
    End Function

    ''' <summary>Records a remittance batch and returns its id.</summary>
    Public Function GravarID(ByVal data As Date, ByVal nomepraca As String, ByVal ibge As String, ByVal codigobp As String) As Integer
        ' codigobp must be numeric text, since CInt throws on "" or letters. SCOPE_IDENTITY comes
        ' back as a decimal, and CInt turns it into the batch id.
        Return CInt(Executar("INSERT INTO tb_protesto_controle (data_remessa, data_geracao, nome_praca, ibge, codigo_bp, usuario, tipo_envio) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 'ARQUIVO'); SELECT SCOPE_IDENTITY()",
                             data, Now, nomepraca, ibge, CInt(codigobp), WkCodUsuario))
    End Function

    Private Function Devedor(ByVal exercicio As Object, ByVal certidao As Object) As DataRow
        Dim dt As New DataTable
        ' TOP 1 without ORDER BY takes any one live record of the certificate; the LEFT JOINs keep
        ' the record when the name, city or state is missing, leaving those columns null.
        Dim da As New SqlDataAdapter("SELECT TOP 1 ed.*, c.nome, ci.CidNome, es.EstadoSigla FROM tb_execucao_debitos ed LEFT JOIN tb_contribuinte c ON c.codigo = ed.contribuinte" &
            " LEFT JOIN tb_cidades ci ON ci.CidadeID = ed.cidade LEFT JOIN tb_estados es ON es.EstadoID = ed.estado" &
            " WHERE ed.certidao_exercicio = @exercicio AND ed.certidao_numero = @certidao AND ed.data_exclusao IS NULL", conn)
        da.SelectCommand.Parameters.AddWithValue("@exercicio", CInt(exercicio))
        da.SelectCommand.Parameters.AddWithValue("@certidao", CLng(certidao))
        da.Fill(dt)
        ' Nothing when the certificate has no live record, which ValidarGeracao reports as "sem
        ' valor".
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
    End Function

    ''' <summary>Pads each value to its width (numbers with zeros on the left, text with spaces on the right) and cuts it there.</summary>
    Private Shared Function Campos(ByVal valores As String(), ByVal larguras As Integer()) As String()
        Dim r(valores.Length - 1) As String
        For i As Integer = 0 To valores.Length - 1
            Dim v As String = If(valores(i), "")
            ' A value made only of digits is padded with zeros and keeps its rightmost characters:
            ' "43" in width 3 gives "043", and "12345" gives "345". An empty value goes to the
            ' text branch and becomes all spaces.
            If v <> "" And v.All(AddressOf Char.IsDigit) Then
                v = v.PadLeft(larguras(i), "0"c)
                r(i) = v.Substring(v.Length - larguras(i))
            Else
                ' Text is padded with spaces and cut on the right: "ABC" in width 5 gives "ABC  ",
                ' and a 50-character name in a 45-wide field loses its last 5 characters.
                r(i) = v.PadRight(larguras(i)).Substring(0, larguras(i))
            End If
        Next
        Return r
    End Function

    ''' <summary>Stores one record in its table, one column cN a field.</summary>
    Private Sub GravarRegistro(ByVal tabela As String, ByVal idProtesto As Integer, ByVal campos As String(), Optional ByVal linha As Integer = -1)
        ' Only transaction records pass linha. For the header and trailer the default of -1 leaves
        ' the linha column out of the insert.
        Dim colunas As String = "id_protesto" & If(linha >= 0, ", linha", "")
        Dim valores As String = "@id" & If(linha >= 0, ", @linha", "")
        Dim cmd As New SqlCommand("", conn)
        For i As Integer = 0 To campos.Length - 1
            colunas &= ", c" & (i + 1)
            valores &= ", @c" & (i + 1)
            cmd.Parameters.AddWithValue("@c" & (i + 1), campos(i))
        Next
        cmd.Parameters.AddWithValue("@id", idProtesto)
        cmd.Parameters.AddWithValue("@linha", linha)
        ' The table name is concatenated into the SQL, so it must be one of the fixed names
        ' GeraArquivo passes; the field values go in as parameters c1 to cN, e.g. c1 to c17 for a
        ' header.
        cmd.CommandText = "INSERT INTO " & tabela & " (" & colunas & ") VALUES (" & valores & ")"
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Exercise (4) and certificate (10 digits) in the 15 columns of the bearer's number, the last
    ''' one blank: the return file reads the certificate from columns 203-213, the confirmation
    ''' from the number's characters 5-14. The blank keeps Campos from padding it as a number.
    ''' </summary>
    Private Shared Function NossoNumero(ByVal d As DataRow) As String
        ' Exercise and certificate 45 give the exercise digits followed by "0000000045" and a
        ' trailing space, 15 characters in all.
        Return d("certidao_exercicio").ToString & CStr(d("certidao_numero")).PadLeft(10, "0"c) & " "
    End Function

    Private Shared Function Centavos(ByVal valor As Decimal) As String
        ' Decimal Math.Round rounds halves to even: 12.345 gives 1234.5 and then "1234", while
        ' 12.355 gives "1236"; 150.75 gives "15075".
        Return Math.Round(valor * 100).ToString("0")
    End Function

    ''' <summary>
    ''' Writes the remittance file of the ticked certificates (name B + bank/bearer code + ddMM + "." +
    ''' yy + batch) where the user saves it, keeps its records for the web transmission, the details
    ''' of batch codProtesto and their log lines.
    ''' </summary>
    Public Sub GeraArquivo(ByVal data As Date, ByVal qtde As Integer, ByVal codProtesto As String, ByVal nomepraca As String, ByVal ibge As String, ByVal codigobp As String)
        Dim id As Integer = CInt(codProtesto)
        ' Only the last digit of the batch id is used, so batch 27 ends the name in "7", and
        ' batches 17 and 27 on the same date get the same proposed name.
        Dim nomeArquivo As String = "B" & codigobp & data.ToString("ddMM") & "." & data.ToString("yy") & (id Mod 10)
        Dim dialog As New SaveFileDialog()
        dialog.FileName = nomeArquivo
        ' Cancelling the dialog returns before any record, detail or log line is written.
        If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' Assumes a company row exists for WkExercicio; its name, CNPJ, address and CEP fill the
        ' header, transactions and trailer.
        Dim emp As DataRow = BuscarEmpresa().Rows(0)
        Dim linhas As New List(Of String)
        Dim total As Decimal = 0
        ' The quantity goes into three count fields, and the last field "1" becomes the header's
        ' sequence number "0001".
        Dim h As String() = Campos({"0", codigobp, emp("nome").ToString, data.ToString("ddMMyyyy"), "BFO", "SDT", "TPR", CStr(id), CStr(qtde), CStr(qtde), "0", CStr(qtde), "0", "043", ibge, "", "1"}, LargHeader)
        GravarRegistro("tb_protesto_header", id, h)
        linhas.Add(String.Concat(h))
        ' The log is created before the loop because each certificate's log line needs its id.
        Dim idLog As Integer = GravarLog(nomeArquivo, Now, WkCodUsuario, "GERAÇÃO - ARQUIVO REMESSA", id)
        For Each row In Selecionadas()
            Dim d As DataRow = Devedor(row.Cells("exercicio").Value, row.Cells("certidao").Value)
            Dim valor As Decimal = CDec(d("valor_corrigido"))
            total += valor
            Dim doc As String = d("cpf_cnpj").ToString
            ' A 14-character document is sent with type "002" and any other length with "001". The
            ' last value is the record's sequence number: the first certificate follows the header
            ' and gets "0002".
            Dim t As String() = Campos({"1", codigobp, "", emp("nome").ToString, emp("nome").ToString, emp("cnpj").ToString, emp("endereco").ToString & " " & emp("numero").ToString,
                emp("cep").ToString.Replace("-", ""), nomepraca, "SP", NossoNumero(d), "CDA", d("certidao_numero").ToString,
                data.ToString("ddMMyyyy"), data.ToString("ddMMyyyy"), "001", Centavos(valor), Centavos(valor), nomepraca, "", "N", "1", d("nome").ToString, If(doc.Length = 14, "002", "001"),
                doc, "", d("endereco").ToString, d("cep").ToString.Replace("-", ""), d("CidNome").ToString, d("EstadoSigla").ToString, "", "", "", "", "", "", "", "", d("bairro").ToString,
                "", "", "", "", "", "", "", "", "", "", "", "", CStr(linhas.Count + 1)}, LargTransacao)
            ' linhas.Count before the add is the record's position in the file, 1 for the first
            ' transaction, since the header sits at 0.
            GravarRegistro("tb_protesto_transacao", id, t, linhas.Count)
            linhas.Add(String.Concat(t))
            ' Each detail starts with status '0', and its id ties the log line written next to
            ' this certificate.
            Dim idDetalhe As Integer = CInt(Executar("INSERT INTO tb_protesto_detalhe (id_protesto, exercicio, certidao, contribuinte, sistema, cadastro, valor, status) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, '0'); SELECT SCOPE_IDENTITY()",
                id, d("certidao_exercicio"), d("certidao_numero"), row.Cells("contribuinte").Value, d("sistema"), d("cadastro"), valor))
            GravarLogDetalhe(idLog, idDetalhe, d("certidao_exercicio"), d("certidao_numero"), Nothing, "", Nothing, Nothing, Nothing, "", "", "ARQUIVO DE REMESSA", "SIM", Now, valor, Nothing)
        Next
        ' With N certificates linhas holds N+1 lines, so both count fields get N+2, the record
        ' total including the trailer (3 certificates give "00005" and "0005"); the total is the
        ' sum of the rounded-to-cents values.
        Dim tl As String() = Campos({"9", codigobp, emp("nome").ToString, data.ToString("ddMMyyyy"), CStr(linhas.Count + 1), Centavos(total), "", CStr(linhas.Count + 1)}, LargTrailler)
        GravarRegistro("tb_protesto_trailler", id, tl)
        linhas.Add(String.Concat(tl))
        ' Encoding.Default is the system's ANSI code page, so accented names go out as single
        ' bytes.
        IO.File.WriteAllLines(dialog.FileName, linhas, System.Text.Encoding.Default)
        ' The stored name is the proposed one, not dialog.FileName, so a rename in the dialog is
        ' not recorded.
        Executar("UPDATE tb_protesto_controle SET nome_arquivo = @p0 WHERE id = @p1", nomeArquivo, id)
        MsgBox("Arquivo de Remessa Gerado: " & dialog.FileName)
    End Sub
#End Region

#Region "Cancelamento e desistência (FrmProtestoCancelamento)"
    ''' <summary>Protests of the year's remittances that the notaries received, the latest per certificate.</summary>
    Public Function BuscarProtestos(ByVal exercicio As String) As DataTable
        Dim dt As New DataTable
        ' The year filters the remittance date, not the certificate's exercise, and MAX(id) is
        ' taken over all batches, so a certificate whose latest detail lies in another year's
        ' remittance is left out.
        Dim da As New SqlDataAdapter("SELECT pd.id AS idProtestoDetalhe, pc.id AS idProtesto, pc.data_remessa, pc.nome_praca, pd.exercicio, pd.certidao, pd.contribuinte, pd.sistema, pd.cadastro, pd.status AS status_id" &
            " FROM tb_protesto_controle pc INNER JOIN tb_protesto_detalhe pd ON pd.id_protesto = pc.id" &
            " WHERE YEAR(pc.data_remessa) = @exercicio AND pd.id IN (SELECT MAX(id) FROM tb_protesto_detalhe GROUP BY exercicio, certidao) ORDER BY pd.exercicio, pd.certidao", conn)
        da.SelectCommand.Parameters.AddWithValue("@exercicio", Val(exercicio))
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>The protest detail with its latest log line (office, protocol, status).</summary>
    Public Function BuscarProtestoDetalhe(ByVal idProtestoDetalhe As Integer, ByVal status As String) As DataTable
        Dim dt As New DataTable
        ' OUTER APPLY keeps the detail even with no log lines (log columns null) and picks one
        ' line, preferring a non-empty protocol number and then the highest id; a NULL protocol
        ' counts as empty. The status shows its description when tb_protesto_status has it, else
        ' the raw code.
        Dim da As New SqlDataAdapter("SELECT pd.valor, ld.codigo_cartorio, ld.numero_protocolo, ld.data_protocolo, ld.data_log AS data_importacao, ISNULL(s.descricao, pd.status) AS status, ld.id_log, ld.data_status" &
            " FROM tb_protesto_detalhe pd OUTER APPLY (SELECT TOP (1) l.* FROM tb_protesto_log_detalhes l WHERE l.id_protesto_detalhe = pd.id" &
            " ORDER BY CASE WHEN l.numero_protocolo <> '' THEN 0 ELSE 1 END, l.id DESC) ld LEFT JOIN tb_protesto_status s ON CAST(s.id AS varchar(10)) = pd.status WHERE pd.id = @id", conn)
        da.SelectCommand.Parameters.AddWithValue("@id", idProtestoDetalhe)
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>The detail of certificate certidao/exercicio sent in batch idControle (id, status).</summary>
    Public Function BuscarProtestoDetalhe(ByVal exercicio As Integer, ByVal certidao As Double, ByVal idControle As Integer) As DataTable
        Dim dt As New DataTable
        ' Sorted newest first, so row 0 is the latest detail of that certificate in that batch.
        Dim da As New SqlDataAdapter("SELECT * FROM tb_protesto_detalhe WHERE exercicio = @exercicio AND certidao = @certidao AND id_protesto = @controle ORDER BY id DESC", conn)
        da.SelectCommand.Parameters.AddWithValue("@exercicio", exercicio)
        ' CLng rounds the Double to the nearest whole number, halves to even.
        da.SelectCommand.Parameters.AddWithValue("@certidao", CLng(certidao))
        da.SelectCommand.Parameters.AddWithValue("@controle", idControle)
        da.Fill(dt)
        Return dt
    End Function

    Public Function BuscarContribuinte(ByVal exercicio As Object, ByVal certidao As Object) As String
        Dim d As DataRow = Devedor(exercicio, certidao)
        Return If(d Is Nothing, "", d("nome").ToString)
    End Function

    Private Function NovoCancelamento(ByVal data As Date, ByVal codigoBP As String, ByVal tipo As String) As Integer
        ' Cancellation and withdrawal batches share one table and differ only by tipo; the
        ' returned id keys every record row written afterwards.
        Return CInt(Executar("INSERT INTO tb_protesto_cancelamento_desis (data_remessa, codigo_bp, tipo) VALUES (@p0, @p1, @p2); SELECT SCOPE_IDENTITY()", data, CInt(codigoBP), tipo))
    End Function

    Public Function GravarCancelamento(ByVal data As Date, ByVal codigoBP As String, ByVal qtde As String, ByVal tipo As String) As Integer
        Return NovoCancelamento(data, codigoBP, tipo)
    End Function

    Public Function GravarDesistencia(ByVal data As Date, ByVal codigoBP As String, ByVal qtde As String, ByVal tipo As String) As Integer
        Return NovoCancelamento(data, codigoBP, tipo)
    End Function

    ''' <summary>Drops a batch whose file was not written (its save dialog cancelled).</summary>
    Public Sub ExcluirCancelamento(ByVal id As Integer)
        Executar("DELETE FROM tb_protesto_cancelamento_desis WHERE id = @p0", id)
    End Sub

    Public Sub AtualizarCancelamentoNomeArquivo(ByVal id As Integer, ByVal nomeArquivo As String)
        Executar("UPDATE tb_protesto_cancelamento_desis SET nome_arquivo = @p0 WHERE id = @p1", nomeArquivo, id)
    End Sub

    Public Sub AtualizarDesistenciaNomeArquivo(ByVal id As Integer, ByVal nomeArquivo As String)
        AtualizarCancelamentoNomeArquivo(id, nomeArquivo)
    End Sub

    ' The records below hold the fields of the lines FrmProtestoCancelamento writes to its file.
    Public Sub GravarCancelamentoHdb(ByVal empresa As String, ByVal codigoBP As String, ByVal data As Date, ByVal total As Integer, ByVal idCancelamento As Integer, ByVal tipo As String)
        ' @p4 fills both H05 and H06, so both get the same padded total: 7 gives "00007" twice.
        ' The first record's sequence is fixed at "00001".
        Executar("INSERT INTO tb_protesto_cancelamento_hdb (id_cancelamento, H01, H02, H03, H04, H05, H06, H07, H08) VALUES (@p0, '0', @p1, @p2, @p3, @p4, @p4, '', '00001')",
                 idCancelamento, codigoBP, empresa, data.ToString("ddMMyyyy"), total.ToString.PadLeft(5, "0"c))
    End Sub

    Public Sub GravarCancelamentoHdc(ByVal codCartorio As Integer, ByVal qtde As Integer, ByVal ibge As String, ByVal sequencia As Integer, ByVal idCancelamento As Integer, ByVal tipo As String)
        ' PadLeft only lengthens: office 3 gives "03", but 123 stays "123" and is not cut to 2
        ' characters as Campos would do.
        Executar("INSERT INTO tb_protesto_cancelamento_hdc (id_cancelamento, tipo, H01, H02, H03, H04, H05, H06) VALUES (@p0, @p1, '1', @p2, @p3, @p4, '', @p5)",
                 idCancelamento, tipo, codCartorio.ToString.PadLeft(2, "0"c), qtde.ToString.PadLeft(5, "0"c), ibge, sequencia.ToString.PadLeft(5, "0"c))
    End Sub

    Public Sub GravarCancelamentoTr(ByVal row As DataGridViewRow, ByVal sequencia As Integer, ByVal solicitacao As String, ByVal idCancelamento As Integer, ByVal tipo As String, ByVal codCartorio As Integer)
        ' The reference is the exercise and certificate run together; for a cancellation request
        ' it becomes "" for ANUÊNCIA DO TÍTULO and "P" for CANCELAMENTO IMEDIATO.
        Dim referencia As String = row.Cells("exercicio").Value & row.Cells("certidao").Value
        If solicitacao = "C" And row.Cells("tipo_cancelamento").Value = "ANUÊNCIA DO TÍTULO" Then referencia = ""
        If solicitacao = "C" And row.Cells("tipo_cancelamento").Value = "CANCELAMENTO IMEDIATO" Then referencia = "P"
        ' An empty protocol date cell gives an empty field; any other value must convert with
        ' CDate.
        Dim dataProtocolo As String = If(row.Cells("data_protocolo").Value = "", "", CDate(row.Cells("data_protocolo").Value).ToString("ddMMyyyy"))
        ' The value's comma is dropped and the result padded to 14: "150,75" gives
        ' "00000000015075". The protocol number is padded to 10 and the debtor's name is looked up
        ' again through Devedor.
        Executar("INSERT INTO tb_protesto_cancelamento_tr (id_cancelamento, tipo, cartorio, t01, t02, t03, t04, t05, t06, t07, t08, t09, t10, t11, t12) VALUES (@p0, @p1, @p2, '2', @p3, @p4, @p5, @p6, @p7, @p8, '', @p9, '', @p10, '')",
                 idCancelamento, tipo, CStr(codCartorio), row.Cells("numero_protocolo").Value.ToString.PadLeft(10, "0"c), dataProtocolo, CInt(row.Cells("certidao").Value),
                 BuscarContribuinte(row.Cells("exercicio").Value, row.Cells("certidao").Value), row.Cells("valor").Value.ToString.Replace(",", "").PadLeft(14, "0"c), solicitacao,
                 referencia, sequencia.ToString.PadLeft(5, "0"c))
    End Sub

    Public Sub GravarCancelamentoTlc(ByVal codCartorio As Integer, ByVal qtde As Integer, ByVal total As Integer, ByVal sequencia As Integer, ByVal idCancelamento As Integer, ByVal tipo As String)
        ' The count field holds qtde plus total: 3 and 2 give "00005".
        Executar("INSERT INTO tb_protesto_cancelamento_tlc (id_cancelamento, t01, t02, t03, t04, t05) VALUES (@p0, '8', @p1, @p2, '', @p3)",
                 idCancelamento, codCartorio.ToString.PadLeft(2, "0"c), (qtde + total).ToString.PadLeft(5, "0"c), sequencia.ToString.PadLeft(5, "0"c))
    End Sub

    Public Sub GravarCancelamentoTlb(ByVal empresa As String, ByVal codigoBP As String, ByVal data As Date, ByVal total As Integer, ByVal registros As Integer, ByVal valor As Decimal, ByVal sequencia As Integer, ByVal idCancelamento As Integer, ByVal tipo As String)
        ' Dropping the comma yields cents only when the current culture writes a decimal comma;
        ' 150.75 then gives "00000000015075".
        Executar("INSERT INTO tb_protesto_cancelamento_tlb (id_cancelamento, t01, t02, t03, t04, t05, t06, t07, t08) VALUES (@p0, '9', @p1, @p2, @p3, @p4, @p5, '', @p6)",
                 idCancelamento, codigoBP, empresa, data.ToString("ddMMyyyy"), (total + registros).ToString.PadLeft(5, "0"c), valor.ToString.Replace(",", "").PadLeft(14, "0"c), sequencia.ToString.PadLeft(5, "0"c))
    End Sub
#End Region

#Region "Log (importação, FrmProtestoLog)"
    ''' <summary>Logs a generated or imported file and returns the log's id.</summary>
    Public Function GravarLog(ByVal nomeArquivo As String, ByVal data As Date, ByVal usuario As Integer, ByVal tipo As String, ByVal idControle As Integer) As Integer
        ' The returned id is what GravarLogDetalhe takes as idLog.
        Return CInt(Executar("INSERT INTO tb_protesto_log (nome_arquivo, data, usuario, tipo_procedimento, id_protesto_controle) VALUES (@p0, @p1, @p2, @p3, @p4); SELECT SCOPE_IDENTITY()",
                             nomeArquivo, data, usuario, tipo, idControle))
    End Function

    Public Sub GravarLogDetalhe(ByVal idLog As Integer, ByVal idProtestoDetalhe As Object, ByVal exercicio As Object, ByVal certidao As Object, ByVal codigoCartorio As Object,
                                ByVal numeroProtocolo As Object, ByVal dataProtocolo As Object, ByVal status As Object, ByVal dataStatus As Object, ByVal irregularidade As String,
                                ByVal complemento As String, ByVal log As String, ByVal importado As String, ByVal dataLog As Date, ByVal valor As Object, ByVal tipoCancelamento As Object)
        ' Unlike the other optional fields, a missing protocol number is stored as "", not NULL,
        ' and BuscarProtestoDetalhe's ordering treats that as having no protocol.
        Executar("INSERT INTO tb_protesto_log_detalhes (id_log, id_protesto_detalhe, exercicio, certidao, codigo_cartorio, numero_protocolo, data_protocolo, status, data_status," &
                 " codigo_irregularidade, codigo_irregularidade_complemento, log, importado, data_log, valor_titulo, tipo_cancelamento) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15)",
                 idLog, Tipo(idProtestoDetalhe, Function(v) CInt(v)), Tipo(exercicio, Function(v) CInt(v)), Tipo(certidao, Function(v) CLng(v)), Tipo(codigoCartorio, Function(v) CInt(v)), If(numeroProtocolo, "").ToString,
                 Tipo(dataProtocolo, Function(v) CDate(v)), Tipo(status, Function(v) CStr(v)), Tipo(dataStatus, Function(v) CDate(v)), irregularidade, complemento, log, importado, dataLog,
                 Tipo(valor, Function(v) CDec(v)), Tipo(tipoCancelamento, Function(v) CStr(v)))
    End Sub

    ''' <summary>Grid cells and optional dates arrive as "" or Nothing when empty; both are stored as NULL.</summary>
    Private Shared Function Tipo(Of T)(ByVal valor As Object, ByVal converter As Func(Of Object, T)) As Object
        ' DBNull and whitespace-only text also give NULL; any other value goes through the
        ' converter, which throws when it cannot convert, e.g. CInt on "abc".
        If valor Is Nothing OrElse IsDBNull(valor) OrElse valor.ToString.Trim = "" Then Return Nothing
        Return converter(valor)
    End Function

    ''' <summary>The id of an earlier import of this file (a log of that name with lines), 0 when none.</summary>
    Public Function BuscarIdArquivo(ByVal nomeArquivo As String) As Integer
        ' Only a log with at least one detail line counts, so a log of the same name with no lines
        ' gives 0.
        Dim r As Object = Executar("SELECT MAX(l.id) FROM tb_protesto_log l WHERE l.nome_arquivo = @p0 AND EXISTS (SELECT 1 FROM tb_protesto_log_detalhes d WHERE d.id_log = l.id)", nomeArquivo)
        ' MAX over no rows returns NULL, which arrives as DBNull and becomes 0.
        Return If(IsDBNull(r) OrElse r Is Nothing, 0, CInt(r))
    End Function

    ''' <summary>When the protest detail got the given status, from its log lines.</summary>
    Public Function BuscarDataStatus(ByVal status As String, ByVal idProtestoDetalhe As Integer) As Date?
        ' When the status was logged more than once, the latest data_status wins; no match gives
        ' Nothing.
        Dim r As Object = Executar("SELECT MAX(data_status) FROM tb_protesto_log_detalhes WHERE id_protesto_detalhe = @p0 AND status = @p1", idProtestoDetalhe, status)
        If r Is Nothing OrElse IsDBNull(r) Then Return Nothing
        Return CDate(r)
    End Function

    Public Function BuscarLog(ByVal tipo As String) As DataTable
        Dim dt As New DataTable
        ' An empty or Nothing tipo makes @tipo = '' true and lists every log; any other value must
        ' match tipo_procedimento exactly.
        Dim da As New SqlDataAdapter("SELECT id, data, nome_arquivo, usuario, tipo_procedimento FROM tb_protesto_log WHERE @tipo = '' OR tipo_procedimento = @tipo ORDER BY id", conn)
        da.SelectCommand.Parameters.AddWithValue("@tipo", If(tipo, ""))
        da.Fill(dt)
        Return dt
    End Function

    Public Function BuscarTiposArquivos() As DataTable
        Dim dt As New DataTable
        ' Each value returned is a tipo_procedimento as stored, so passing it to BuscarLog matches
        ' exactly.
        Dim da As New SqlDataAdapter("SELECT DISTINCT tipo_procedimento FROM tb_protesto_log ORDER BY tipo_procedimento", conn)
        da.Fill(dt)
        Return dt
    End Function
#End Region

End Class
