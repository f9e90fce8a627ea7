' Loads a year's list of candidate and party documents into tb_tse_prestador from a fixed-width
' text file or a delimited CSV. It then builds fixed-width export files, either of service notes
' issued to those documents or of individual public-service permit holders. Consultar picks the
' source: local nfs_nota rows through ConsultaNova, a remote MySQL table through Consulta once a
' web connection is made, or tb_cadastro_fiscal through ConsultaPermissionados. Each of these
' inserts one header row through GravaDadosHeader on its first match, files every detail row under
' that header's identity, and finally passes the identity to GeraArquivoTxt, which checksums the
' details and writes header, details and trailer. Most SQL Server work shares conn, opening it
' only when closed and closing it right after each command, so helpers can be called between
' commands.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Security.Cryptography.MD5CryptoServiceProvider
Imports System.Security.Cryptography.SHA1Managed
Imports System.Security.Cryptography
Imports System.Text
Public Class dbExpotacaTSE
    ''' <summary>
    ''' Carries the CRC text from the first pass of GeraArquivoTxt to its trailer; the second pass
    ''' pads it with spaces to 32 characters in place, so the field keeps the padded text
    ''' afterwards.
    ''' </summary>
    Dim resultado As String = ""
    Public BotaoConsulta As Boolean = False
    ''' <summary>
    ''' Set by Consultar from the web configuration row and stored as the url of every note detail;
    ''' it stays empty until Consultar reads that row.
    ''' </summary>
    Dim wsite As String = ""
    Dim WverNota As String = ""
    ''' <summary>
    ''' Filled by BuscaDadosEmpresa with the company CNPJ followed by its state code;
    ''' GravaDadosHeader reads items 0 and 1 and then clears the list, so with several company rows
    ''' only the first pair is used.
    ''' </summary>
    Public listDados As New List(Of String)
    ''' <summary>
    ''' Counts every row of nfs_nota; Consultar uses a non-zero count to take notes from this local
    ''' table instead of the web database.
    ''' </summary>
    Public Function VerificaNota()
        Dim Total As Integer
        Dim oCmd As New SqlClient.SqlCommand("", conn)
        oCmd.CommandText = "Select count(*) from nfs_nota"
        oCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Total = oCmd.ExecuteScalar
        conn.Close()
        Return Total
    End Function
    ''' <summary>
    ''' Counts the rows imported for one exercicio, the same column Gravar fills from WkExercicio.
    ''' </summary>
    Public Function VerificaImportacao(ByVal exercicio As Integer)
        Dim Total As Integer
        Dim oCmd As New SqlClient.SqlCommand("", conn)
        oCmd.CommandText = "Select count(*) from tb_tse_prestador where exercicio = @exercicio"
        oCmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        oCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Total = oCmd.ExecuteScalar
        conn.Close()
        Return Total
    End Function
    ''' <summary>
    ''' Removes every imported row of the given exercicio, so a following import for that year
    ''' starts from no rows instead of adding to those already there.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer)
        Dim oCmd As New SqlClient.SqlCommand("", conn)
        oCmd.CommandText = "delete from tb_tse_prestador where exercicio = @exercicio"
        oCmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        oCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()

        oCmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Inserts one tb_tse_prestador row per record through Gravar. With wTexto it parses
    ''' fixed-width lines; otherwise it parses a CSV grid from CarregarCsv. Gravar shows and
    ''' swallows its own errors, so those neither stop the loop nor change the result. Only errors
    ''' raised here reach the catch, which reports them and returns whatever wImportou held; rows
    ''' already written stay in the table.
    ''' </summary>
    Function Importar(ByVal caminho As String, ByVal wTexto As Boolean) As Object
        Dim wImportou As Boolean = False
        Try
            Dim ctregistro, tipo, cnpj, nome, natureza, cnaefiscal, espaco As String, wData As Date
            Dim Data_inserco As String = ""
            If wTexto Then
                If File.Exists(caminho) Then
                    Dim texto As New StreamReader(caminho)
                    Dim linha As String = texto.ReadLine
                    ' VB treats Nothing as equal to an empty string here, so the loop also stops
                    ' at the first blank line and records after it are not read.
                    While (linha <> Nothing)
                        My.Application.DoEvents()
                        ' Only lines whose first character is 2 are records; any other line is
                        ' skipped without a message.
                        If Mid(linha, 1, 1) = "2" Then
                            ctregistro = 2
                            ' Fixed 1-based columns: tipo 2-3, cnpj 4-17, nome 18-167, natureza
                            ' 168-171, cnaefiscal 172-178, espaco 179-188 and a 12-character stamp
                            ' at 189-200; Mid returns a shorter or empty string when the line ends
                            ' early.
                            tipo = Mid(linha, 2, 2)
                            cnpj = Mid(linha, 4, 14)
                            nome = Mid(linha, 18, 150)
                            natureza = Mid(linha, 168, 4)
                            cnaefiscal = Mid(linha, 172, 7)
                            espaco = Mid(linha, 179, 10)
                            Data_inserco = Mid(linha, 189, 12)
                            ' The stamp is read as ddMMyyyyHHmm and rebuilt as yyyy-MM-dd HH:mm
                            ' before the implicit conversion to Date. A short or invalid stamp
                            ' yields text that cannot convert, which throws and ends the import in
                            ' the catch.
                            wData = Mid(Data_inserco, 5, 4) & "-" & Mid(Data_inserco, 3, 2) & "-" & Mid(Data_inserco, 1, 2) & " " & Mid(Data_inserco, 9, 2) & ":" & Mid(Data_inserco, 11, 2)
                            Gravar(ctregistro, tipo, cnpj, nome, natureza, cnaefiscal, espaco, wData)
                            wImportou = True
                        End If
                        linha = texto.ReadLine
                    End While
                End If
            Else
                ' The loop below skips row 0 of the grid. Each comma-separated cell, not each row,
                ' is treated as one record whose fields are separated by semicolons.
                Dim wcsv(,) = CarregarCsv(caminho)
                ' GetUpperBound gives the last index, so adding one gives the counts; a file with
                ' only its first line leaves the outer loop empty but still returns True.
                Dim wlinha = wcsv.GetUpperBound(0) + 1
                Dim wcoluna = wcsv.GetUpperBound(1) + 1
                Dim wConteudo As String = ""
                For l As Integer = 1 To wlinha - 1
                    For c As Integer = 0 To wcoluna - 1
                        wConteudo = wcsv(l, c)
                        ' Missing trailing fields fall back to empty strings through the length
                        ' checks below, so a short cell still produces a row.
                        Dim w As String() = wConteudo.Split(CChar(";"))
                        ctregistro = 2
                        If w.Length > 0 Then
                            tipo = w(0).ToString
                        Else
                            tipo = ""
                        End If
                        If w.Length > 1 Then
                            ' Drops the first two characters of the second field and keeps up to
                            ' 14 after them, which is the 14-character cnpj that ConsultaCandidato
                            ' later matches.
                            cnpj = Mid(w(1).ToString, 3, 14)
                        Else
                            cnpj = ""
                        End If
                        If w.Length > 2 Then
                            nome = w(2).ToString
                        Else
                            nome = ""
                        End If
                        If w.Length > 3 Then
                            natureza = w(3).ToString
                        Else
                            natureza = ""
                        End If
                        If w.Length > 4 Then
                            cnaefiscal = w(4).ToString
                        Else
                            cnaefiscal = ""
                        End If
                        espaco = ""
                        ' Data_inserco is filled only while empty, so the date of the first
                        ' processed cell is reused for every later cell; without a sixth field,
                        ' the current time converted to text is used.
                        If Data_inserco = "" Then
                            If w.Length > 5 Then
                                Data_inserco = w(5).ToString
                            Else
                                Data_inserco = Now
                            End If
                        End If
                        ' The date is read as dd/MM/yyyy HH:mm and rebuilt as yyyy-MM-dd HH:mm.
                        wData = Mid(Data_inserco, 7, 4) & "-" & Mid(Data_inserco, 4, 2) & "-" & Mid(Data_inserco, 1, 2) & " " & Mid(Data_inserco, 12, 2) & ":" & Mid(Data_inserco, 15, 2)
                        Gravar(ctregistro, tipo, cnpj, nome, natureza, cnaefiscal, espaco, wData)
                        My.Application.DoEvents()
                    Next
                Next
                ' Set once the loops end, however many cells were processed.
                wImportou = True
            End If
            Return wImportou
        Catch ex As Exception
            MsgBox(ex.Message & "Erro ao Importar o arquivo!", MsgBoxStyle.Critical)
            Return wImportou
        End Try
    End Function
    ''' <summary>
    ''' Turns the whole file into a string grid. Line feeds become carriage returns and empty pieces
    ''' are dropped, so CRLF, LF and CR endings split alike and blank lines vanish. The first line's
    ''' comma count fixes the column count: a later line with fewer commas throws
    ''' IndexOutOfRangeException, and extra fields are ignored. Quoted commas get no special
    ''' treatment, and an empty file makes linhas(0) throw.
    ''' </summary>
    Private Function CarregarCsv(ByVal nomeArquivo As String) As String(,)
        Dim wArquivo As String = IO.File.ReadAllText(nomeArquivo)
        wArquivo = wArquivo.Replace(Chr(10), Chr(13))
        Dim linhas = wArquivo.Split(New Char() {Chr(13)}, StringSplitOptions.RemoveEmptyEntries)
        Dim nLinhas = linhas.Length
        Dim nColunas = linhas(0).Split(",").Length
        Dim resultado(nLinhas - 1, nColunas - 1) As String
        For i = 0 To nLinhas - 1
            Dim elementos = linhas(i).Split(",")
            For j = 0 To nColunas - 1
                resultado(i, j) = elementos(j)
            Next
        Next
        Return resultado
    End Function
    ''' <summary>
    ''' Inserts one row by column position, so the VALUES order must match the table's columns;
    ''' exercicio comes from WkExercicio, not from the file. registro must convert to an integer.
    ''' Any failure is shown in a message box and swallowed, so the caller carries on.
    ''' </summary>
    Public Sub Gravar(ByVal registro As String, ByVal tipo As String, ByVal cnpj As String, ByVal nome As String, ByVal natureza As String, ByVal cnae As String, ByVal espaco As String, ByVal data_insercao As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_tse_prestador VALUES (@registro,@tipo,@cnpj,@nome,@natureza,@cnae,@espaco,@data_insercao,@exercicio)"
            cmd.Parameters.Add("@registro", SqlDbType.Int).Value = Convert.ToInt32(registro)
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 2).Value = tipo
            cmd.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = cnpj
            cmd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
            cmd.Parameters.Add("@natureza", SqlDbType.VarChar, 4).Value = natureza
            cmd.Parameters.Add("@cnae", SqlDbType.VarChar, 7).Value = cnae
            cmd.Parameters.Add("@espaco", SqlDbType.VarChar, 10).Value = espaco
            cmd.Parameters.Add("@data_insercao", SqlDbType.DateTime).Value = data_insercao
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox(ex.Message & "Erro ao gravar os detalhes da tabela Prestador!", MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Tests conn by opening and closing it once; returns an empty string on success and Erro on
    ''' any exception.
    ''' </summary>
    Public Function Conexao() As Object
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            conn.Close()
            Conexao = ""
        Catch ex As Exception
            Conexao = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Resets both date pickers to now and clears the chosen file name on FrmExportaTSE.
    ''' </summary>
    Public Sub Limpar()
        FrmExportaTSE.TxtDataIni.Value = Now
        FrmExportaTSE.TxtDataFin.Value = Now
        FrmExportaTSE.TxtArquivo.Text = ""
    End Sub
    ''' <summary>
    ''' Returns Erro when tb_cadastro_fiscal has no row for the document and an empty string
    ''' otherwise; a Nothing document is searched as an empty string.
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim Total As Integer
        Dim oCmd As New SqlClient.SqlCommand("", conn)
        oCmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        oCmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        oCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Total = oCmd.ExecuteScalar
        conn.Close()
        If Total = 0 Then
            Return "Erro"
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Exports notes from nfs_nota whose issuer has a tb_cadastro_fiscal row and whose emission
    ''' date lies in the range. wContMov stays 0 until the first note whose recipient is an imported
    ''' candidate; it then holds the header identity from GravaDadosHeader, under which every later
    ''' detail is filed. The outer Try swallows whatever the inner handlers rethrow.
    ''' </summary>
    Public Sub ConsultaNova(ByVal datainicial As Date, ByVal datafinal As Date)
        Try
            Dim dt As DataSet = New DataSet
            Dim sql As String
            Dim wCpfCnpj As String = ""
            Dim tipo_pessoa As String
            Dim wContMov As Double = 0

            sql = "SELECT nota.CodigoVerificacao,nota.NumeroNfs,nota.PrestadorCpfCnpj,nota.DataEmissaoNfs,nota.TomadorRazaoSocial,nota.TomadorCpfCnpj,nota.TomadorEmail,nota.TomadorEndereco,nota.TomadorEnderecoNumero,nota.TomadorEnderecoBairro,nota.TomadorEnderecoCidade,nota.TomadorEnderecoUF,nota.TomadorTelefone,nota.ValorServicos,nota.ValorIss,nota.ValorIssRetido,nota.ValorRecolher,tb_cadastro_fiscal.regime FROM nfs_nota as nota inner join tb_cadastro_fiscal on nota.PrestadorCpfCnpj = tb_cadastro_fiscal.cpfcnpj where nota.DataEmissaoNfs BETWEEN @dataini AND @datafin"

            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sql, conn)
            Try
                ' Opened without a state check; if conn is already open, the exception reaches the
                ' generic handler and only its message is shown.
                conn.Open()
                da.SelectCommand.Parameters.Add("dataini", SqlDbType.Date).Value = datainicial
                da.SelectCommand.Parameters.Add("datafin", SqlDbType.Date).Value = datafinal

                da.Fill(dt)
                For Each dr As DataRow In dt.Tables(0).Rows
                    wCpfCnpj = dr("TomadorCpfCnpj").ToString
                    If ConsultaCandidato(wCpfCnpj) > 0 Then
                        ' An insert that affects no row returns 0, so the next match tries again.
                        ' A failed identity lookup returns -99, which stops further header inserts
                        ' but fails the positive check that leads to the file.
                        If wContMov = 0 Then
                            wContMov = GravaDadosHeader(wCpfCnpj, "ATSENFE")
                        End If
                        ' A 14-character issuer document is marked J; any other length, an
                        ' 11-digit CPF included, is marked F.
                        If Len(dr("PrestadorCpfCnpj").ToString) = 14 Then
                            tipo_pessoa = "J"
                        Else
                            tipo_pessoa = "F"
                        End If
                        ' Cancellation is passed empty because the query selects no such column,
                        ' so every note from nfs_nota exports as active; CDec and CDate parse the
                        ' text in the current culture.
                        GravaDadosDetalhe(dr("TomadorEnderecoUF").ToString, wCpfCnpj, tipo_pessoa, dr("PrestadorCpfCnpj").ToString, dr("NumeroNfs").ToString, CDec(dr("ValorServicos").ToString), CDate(dr("DataEmissaoNfs").ToString), "", wContMov)
                    End If
                    My.Application.DoEvents()
                Next
                If wContMov > 0 Then
                    GeraArquivoTxt(wContMov, "notas")

                Else
                    MsgBox("Não foram encontradas notas emitidas para partido ou candidato nesse período!")
                End If

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
            End Try
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Exports people registered as individual permit holders (permissionario S, pessoa F - Física)
    ''' whose opening date falls in the range and who were not cancelled on or before the end date.
    ''' There is no candidate filter: the first row creates an ATSEPER header, and every row becomes
    ''' a detail under it.
    ''' </summary>
    Public Sub ConsultaPermissionados(ByVal datainicial As Date, ByVal datafinal As Date)
        Try
            Dim dt As DataSet = New DataSet
            Dim sql As String
            Dim wCpfCnpj As String = ""
            Dim tipo_pessoa As String
            Dim wContMov As Double = 0

            sql = "SELECT * FROM tb_cadastro_fiscal where data_abertura BETWEEN @dataini AND @datafin and permissionario = 'S' and pessoa = 'F - Física' and (data_cancelamento is null or data_cancelamento > @datafin)"
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                da.SelectCommand.Parameters.Add("dataini", SqlDbType.Date).Value = datainicial
                da.SelectCommand.Parameters.Add("datafin", SqlDbType.Date).Value = datafinal

                da.Fill(dt)
                For Each dr As DataRow In dt.Tables(0).Rows
                    wCpfCnpj = dr("cpfcnpj").ToString
                    If wContMov = 0 Then
                        wContMov = GravaDadosHeader(wCpfCnpj, "ATSEPER")
                    End If
                    If Len(wCpfCnpj) = 14 Then
                        tipo_pessoa = "J"
                    Else
                        tipo_pessoa = "F"
                    End If
                    ' The validity date is the last day of the WkExercicio year, built from the
                    ' year followed by -12-31; data_abertura goes through text and back, so it
                    ' must parse in the current culture.
                    GravaDadosDetalhePermissionados(wContMov, 2, "F", dr("cpfcnpj").ToString, dr("razaosocial").ToString, CDate(dr("data_abertura").ToString), CDate(WkExercicio & "-12-31"), dr("atividade_principal").ToString)
                    My.Application.DoEvents()
                Next
                If wContMov > 0 Then
                    GeraArquivoTxt(wContMov, "permissionados")
                Else
                    MsgBox("Não foram encontrados pessoa(s) física permissionária de serviços públicos nesse período!")
                End If
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
            End Try
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flow as ConsultaNova, but reads MySQL notas_emitidas over conn_internet,
    ''' which Consultar connects before calling this. Applying date() to dataemissao compares only
    ''' the day, so notes from any hour of the final day are included.
    ''' </summary>
    Public Sub Consulta(ByVal datainicial As Date, ByVal datafinal As Date)
        Try
            Dim dt As DataSet = New DataSet
            Dim sql As String
            Dim wCpfCnpj As String = ""
            Dim tipo_pessoa As String
            Dim wContMov As Double = 0

            sql = "SELECT nota.numerocontrole,nota.codigonf,nota.cpfcnpj,nota.dataemissao,nota.datacancelamento,nota.datacancelamento,nota.statusnf,nota.razaosocial,nota.cpfcnpjdest,nota.email,nota.endereco,nota.numero,nota.bairro,nota.cidade,nota.estado,nota.telefone,nota.valordocumento,nota.valorissqn,nota.valorretido,nota.valorrecolher,cadfiscal.regime FROM notas_emitidas as nota,cadfiscal WHERE nota.cpfcnpj = cadfiscal.cpfcnpj and date(nota.dataemissao) BETWEEN @dataini AND @datafin"

            Dim cmd As MySqlCommand = New MySqlCommand(sql, conn_internet)
            Try
                ' Opened without a state check; the Finally closes the connection and disposes the
                ' command whatever happens.
                conn_internet.Open()
                cmd.Parameters.Add("dataini", MySqlDbType.Date).Value = datainicial
                cmd.Parameters.Add("datafin", MySqlDbType.Date).Value = datafinal
                Dim da As MySqlDataAdapter = New MySqlDataAdapter(cmd)
                dt.EnforceConstraints() = False
                da.Fill(dt)
                For Each dr As DataRow In dt.Tables(0).Rows
                    wCpfCnpj = dr("cpfcnpjdest").ToString
                    If ConsultaCandidato(wCpfCnpj) > 0 Then
                        If wContMov = 0 Then
                            wContMov = GravaDadosHeader(wCpfCnpj, "ATSENFE")
                        End If
                        If Len(dr("cpfcnpj").ToString) = 14 Then
                            tipo_pessoa = "J"
                        Else
                            tipo_pessoa = "F"
                        End If
                        ' Here the candidate lookup uses the recipient document, cpfcnpjdest; the
                        ' issuer type, as in ConsultaNova, the issuer's.
                        GravaDadosDetalhe(dr("estado").ToString, wCpfCnpj, tipo_pessoa, dr("cpfcnpj").ToString, dr("codigonf").ToString, CDec(dr("valordocumento").ToString), CDate(dr("dataemissao").ToString), dr("datacancelamento").ToString, wContMov)
                    End If
                    My.Application.DoEvents()
                Next
                If wContMov > 0 Then
                    GeraArquivoTxt(wContMov, "notas")

                Else
                    MsgBox("Não foram encontradas notas emitidas para partido ou candidato nesse período!")
                End If

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn_internet.Close()
                cmd.Dispose()
            End Try
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Appends the CNPJ and the state code of each tb_empresa row for the current exercicio to
    ''' listDados, converting the stored uf number through BuscaUF. Errors are swallowed, so a
    ''' failure leaves listDados short and surfaces as an index error in GravaDadosHeader. conn is
    ''' left open here; GravaDadosHeader closes it after its insert.
    ''' </summary>
    Public Sub BuscaDadosEmpresa()
        Dim dt As DataSet = New DataSet
        Dim sql As String = "select cnpj, uf from tb_empresa where exercicio_corrente = " & WkExercicio
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql, conn)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)
            dt.EnforceConstraints() = False
            da.Fill(dt)
            For Each dr As DataRow In dt.Tables(0).Rows
                listDados.Add(dr("cnpj").ToString)
                listDados.Add(BuscaUF(dr("uf")))
            Next

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Looks up estadosigla for a numeric estadoid; any failure, including no matching row, returns
    ''' an empty string, which shortens the export header and fails its length check.
    ''' </summary>
    Public Function BuscaUF(ByVal codigo As Integer)
        Try
            Dim dt As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select estadosigla from tb_estados where estadoid = " & codigo & " ", conn)
            da.Fill(dt)
            Return dt.Tables(0).Rows(0)("estadosigla").ToString
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Builds the export in two passes. The first writes only the detail lines to checksumm.txt in
    ''' the temporary folder and takes their CRC-32. The second writes the header, the same details
    ''' and a trailer carrying that CRC to the file the user picks. Both detail loops must stay
    ''' identical, or the trailer checksum will not match the detail lines in the export.
    ''' </summary>
    Public Function GeraArquivoTxt(ByVal id As Double, ByVal tipo As String)
        Dim detalhes As String = ""
        Dim header As String = ""
        Dim trailer As String = ""
        Dim data_processamento As Date
        Dim wWork As String = ""
        Try
            ' This dialog is never shown; it only holds the temporary checksumm.txt path that
            ' GetCRC32 reads once the details are written.
            Dim salva As New SaveFileDialog
            salva.InitialDirectory = "C:\checksumm.txt"
            salva.Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"
            salva.FileName = Path.GetTempPath & "checksumm.txt"
            ' Encoding.Default writes in the system ANSI code page, and the second pass uses the
            ' same encoding, so the checksummed bytes match those in the export.
            Dim arquivo As New StreamWriter(New FileStream(salva.FileName, FileMode.Create), Encoding.Default)
            Dim ds As New DataSet
            Dim sql As String
            If tipo = "notas" Then
                ' Note details are keyed by id and permit details by id_header; both values are
                ' the identity GravaDadosHeader returned.
                sql = "select * from tb_tse_notasemitidas where id = " & id
                Dim cmd As New SqlClient.SqlCommand(sql, conn)
                conn.Open()
                Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints() = False
                da.Fill(ds)
                For Each dr As DataRow In ds.Tables(0).Rows
                    detalhes = dr("registro").ToString
                    detalhes += dr("uf").ToString
                    detalhes += dr("cnpj_destinatario").ToString
                    detalhes += dr("tipo_emitente").ToString
                    ' Zero-fills the issuer document on the left to 14 characters, so an 11-digit
                    ' CPF gets three leading zeros.
                    detalhes += dr("cnpj_cpf_emitente").ToString.PadLeft(14, CChar("0"))
                    detalhes += dr("natureza").ToString
                    detalhes += dr("modelo_nota").ToString
                    detalhes += dr("data_emissao").ToString
                    detalhes += dr("serie").ToString.PadRight(3, CChar(" "))
                    detalhes += dr("numero").ToString.PadLeft(15, CChar("0"))
                    ' An empty cancelada becomes A and anything else becomes C.
                    If dr("cancelada") = "" Then
                        detalhes += "A"
                    Else
                        detalhes += "C"
                    End If
                    detalhes += dr("numero_substituida").ToString
                    ' Removing the comma turns the decimal text into digits: with a comma
                    ' separator, 1234,56 becomes 123456 and is left-filled to 00000000000123456,
                    ' 17 characters.
                    wWork = Replace(dr("valor_total"), ",", "")
                    detalhes += wWork.PadLeft(17, CChar("0"))
                    detalhes += Space(49)
                    detalhes += Space(251)
                    ' The widths add up as 1+2+14+1+14+4+2+8+3+15+1+15+17+49+251 = 397. A
                    ' destination document shorter than 14 characters or a missing state code
                    ' fails here and returns Erro before any checksum is taken.
                    If Len(detalhes) <> 397 Then
                        MsgBox("Erro na Geração dos Detalhes!")
                        MsgBox(Len(header))
                        Return "Erro"

                    End If
                    arquivo.WriteLine(detalhes)
                Next
                ' Closing flushes the temporary file, so GetCRC32 reads every detail line.
                arquivo.Close()
                detalhes = ""
            Else
                sql = "select * from tb_tse_permissionarios where id_header = " & id
                Dim cmd As New SqlClient.SqlCommand(sql, conn)

                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints() = False
                da.Fill(ds)
                For Each dr As DataRow In ds.Tables(0).Rows
                    detalhes = dr("registro").ToString
                    detalhes += dr("tipo_pessoa").ToString
                    detalhes += dr("cpf_cnpj").ToString.PadLeft(14, CChar("0"))
                    detalhes += dr("nome").ToString.PadRight(100, CChar(" "))
                    detalhes += dr("data_permissao").ToString
                    detalhes += dr("data_validade").ToString
                    detalhes += dr("tipo_permissionario").ToString.PadRight(100, CChar(" "))
                    ' 1+1+14+100+8+8+100 = 232: registro, tipo_pessoa, padded document, padded
                    ' name, two ddMMyyyy dates and padded permit type.
                    If Len(detalhes) <> 232 Then
                        MsgBox("Erro na Geração dos Detalhes!")
                        MsgBox(Len(header))
                        Return "Erro"

                    End If
                    arquivo.WriteLine(detalhes)
                Next
                arquivo.Close()
                detalhes = ""
            End If

            ' GetCRC32 returns an empty string on failure, which is replaced by a readable message
            ' so the trailer's checksum slot still holds text.
            resultado = GetCRC32(salva.FileName)
            If resultado = "" Then
                resultado = "CheckSum não calculado."
            End If

        Catch ex As Exception
            ' Errors here are reported but not returned, so the second pass still runs with
            ' whatever resultado holds.
            MsgBox("Erro na geração do arquivo de detalhes!", MsgBoxStyle.Critical)

        End Try
        Try
            Dim salva As New SaveFileDialog

            salva.InitialDirectory = "C:\"
            salva.FileName = "ArquivoTSE.txt"
            salva.Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"
            ' Cancelling this dialog skips writing the export entirely.
            If salva.ShowDialog = DialogResult.OK Then
                Dim arquivo As New StreamWriter(New FileStream(salva.FileName, FileMode.Create), Encoding.Default)
                Dim ds As New DataSet

                ' Takes the newest tb_tse_header row, not the one matching id, so it assumes no
                ' other header was inserted between GravaDadosHeader and this call.
                Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("SELECT top 1 * FROM tb_tse_header ORDER BY id DESC", conn)
                da.Fill(ds)
                Dim dr As DataRow = ds.Tables(0).Rows(0)

                'Header
                header = dr("registro").ToString
                header += dr("uf").ToString
                header += dr("cnpj").ToString
                data_processamento = Convert.ToDateTime(dr("data_processamento"))
                header += data_processamento.ToString("ddMMyyyy")
                header += "0000000000"
                header += dr("numero_remessa").ToString
                header += dr("numero_lote").ToString.PadLeft(4, CChar("0"))
                header += dr("numero_correcao").ToString.PadLeft(6, CChar("0"))
                header += dr("numero_lote_correcao").ToString.PadLeft(4, CChar("0"))
                header += dr("versao_layout").ToString.PadLeft(3, CChar("0"))
                header += dr("nome_layout").ToString
                ' The header fields above come to 65 characters: 1+2+14+8, ten literal zeros, a
                ' six-digit numero_remessa, then 4+6+4+3 and a seven-character layout name. 332
                ' spaces bring it to 397, and 167 to 232.
                If tipo = "notas" Then
                    header += Space(332)
                    If Len(header) <> 397 Then
                        MsgBox("Erro na Geração do Header!")
                        Return "Erro"
                    End If

                Else
                    header += Space(167)
                    If Len(header) <> 232 Then
                        MsgBox("Erro na Geração do Header!")
                        Return "Erro"
                    End If
                End If

                arquivo.WriteLine(header)

                'detalhe
                Dim detalhe As String = ""
                Dim sql As String
                Dim dr1 As DataRow
                Dim ds1 As New DataSet
                If tipo = "notas" Then
                    sql = "select * from tb_tse_notasemitidas where id= " & id
                    Dim cmd As New SqlClient.SqlCommand(sql, conn)
                    Dim da1 As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)
                    ds1.EnforceConstraints() = False
                    da1.Fill(ds1)

                    For Each dr1 In ds1.Tables(0).Rows
                        detalhe = dr1("registro").ToString
                        detalhe += dr1("uf").ToString
                        detalhe += dr1("cnpj_destinatario").ToString
                        detalhe += dr1("tipo_emitente").ToString
                        detalhe += dr1("cnpj_cpf_emitente").ToString.PadLeft(14, CChar("0"))
                        detalhe += dr1("natureza").ToString
                        detalhe += dr1("modelo_nota").ToString
                        detalhe += dr1("data_emissao").ToString
                        detalhe += dr1("serie").ToString.PadRight(3, CChar(" "))
                        detalhe += dr1("numero").ToString.PadLeft(15, CChar("0"))
                        If dr1("cancelada") = "" Then
                            detalhe += "A"
                        Else
                            detalhe += "C"
                        End If
                        detalhe += dr1("numero_substituida").ToString
                        Dim wtotal = Replace(dr1("valor_total"), ",", "")
                        detalhe += wtotal.PadLeft(17, CChar("0"))
                        detalhe += Space(49)
                        detalhe += Space(251)
                        If Len(detalhe) <> 397 Then
                            MsgBox("Erro na Geração dos Detalhes!")
                            Return "Erro"
                        End If
                        arquivo.WriteLine(detalhe)
                    Next
                    Dim cmd1 As New SqlClient.SqlCommand("", conn)
                    ' The count is a separate query on the same filter, so it equals the number of
                    ' detail lines written unless rows change between the two reads.
                    cmd1.CommandText = "Select count(*) from tb_tse_notasemitidas where id= " & id
                    cmd1.Connection = conn
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    Dim wTotregistro As Integer = cmd1.ExecuteScalar
                    conn.Close()
                    trailer = "9"
                    ' Trailer layout: 9, the detail count zero-filled to nine digits, the checksum
                    ' space-filled to 32, then 355 spaces, so 1+9+32+355 = 397; an eight-digit CRC
                    ' uses 8 of its 32 characters.
                    trailer += wTotregistro.ToString.PadLeft(9, CChar("0"))
                    Dim wPos As Integer = 0
                    wPos = 32 - Len(resultado)
                    resultado += Space(wPos)
                    trailer += resultado
                    trailer += Space(355)
                    ' Unlike the header and detail checks, a wrong trailer length only shows the
                    ' length; the line is still written and success is reported.
                    If Len(trailer) <> 397 Then
                        MsgBox("Erro tamanho do Trailer!" & Len(trailer))
                    End If
                    arquivo.WriteLine(trailer)
                    arquivo.Close()
                    MsgBox("Arquivo Gerado com sucesso!", MsgBoxStyle.Information)
                Else
                    sql = "select * from tb_tse_permissionarios where id_header = " & id
                    Dim cmd As New SqlClient.SqlCommand(sql, conn)
                    Dim da1 As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmd)
                    ds1.EnforceConstraints() = False
                    da1.Fill(ds1)

                    For Each dr1 In ds1.Tables(0).Rows
                        detalhe = dr1("registro").ToString
                        detalhe += dr1("tipo_pessoa").ToString
                        detalhe += dr1("cpf_cnpj").ToString.PadLeft(14, CChar("0"))
                        detalhe += dr1("nome").ToString.PadRight(100, CChar(" "))
                        detalhe += dr1("data_permissao").ToString
                        detalhe += dr1("data_validade").ToString
                        detalhe += dr1("tipo_permissionario").ToString.PadRight(100, CChar(" "))

                        If Len(detalhe) <> 232 Then
                            MsgBox("Erro na Geração dos Detalhes!")
                            MsgBox(Len(header))
                            Return "Erro"
                        End If
                        arquivo.WriteLine(detalhe)
                    Next

                    Dim cmd1 As New SqlClient.SqlCommand("", conn)
                    cmd1.CommandText = "Select count(*) from tb_tse_permissionarios where id_header= " & id
                    cmd1.Connection = conn
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    Dim wTotregistro As Integer = cmd1.ExecuteScalar
                    conn.Close()
                    trailer = "9"
                    trailer += wTotregistro.ToString.PadLeft(9, CChar("0"))
                    Dim wPos As Integer = 0
                    wPos = 32 - Len(resultado)
                    resultado += Space(wPos)
                    trailer += resultado
                    ' 1+9+32+190 = 232 for the permit layout.
                    trailer += Space(190)
                    If Len(trailer) <> 232 Then
                        MsgBox("Erro tamanho do Trailer!" & Len(trailer))
                    End If
                    arquivo.WriteLine(trailer)
                    arquivo.Close()
                    MsgBox("Arquivo Gerado com sucesso!", MsgBoxStyle.Information)
                End If

            End If

        Catch ex As Exception
            MsgBox("Erro na geração do arquivo TSE!", MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Computes a file's CRC-32 with the reflected polynomial EDB88320 and a 256-entry table,
    ''' starting from all ones and inverting at the end. Hex drops leading zeros, so the text has at
    ''' most eight uppercase digits. Any error, such as a missing file, returns an empty string.
    ''' </summary>
    Public Function GetCRC32(ByVal sFileName As String) As String
        Try
            Dim FS As FileStream = New FileStream(sFileName, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
            ' As an Integer, &HFFFFFFFF is -1, with all 32 bits set.
            Dim CRC32Result As Integer = &HFFFFFFFF
            Dim Buffer(4096) As Byte
            Dim ReadSize As Integer = 4096
            Dim Count As Integer = FS.Read(Buffer, 0, ReadSize)
            Dim CRC32Table(256) As Integer
            Dim DWPolynomial As Integer = &HEDB88320
            Dim DWCRC As Integer
            Dim i As Integer, j As Integer, n As Integer

            'Create CRC32 Table
            For i = 0 To 255
                DWCRC = i
                For j = 8 To 1 Step -1
                    If (DWCRC And 1) Then
                        ' Integer has no unsigned shift. Clearing bit 0 makes the division by 2
                        ' exact, so it equals an arithmetic shift, and masking with 7FFFFFFF
                        ' clears the copied sign bit, giving a logical right shift by one.
                        DWCRC = ((DWCRC And &HFFFFFFFE) \ 2&) And &H7FFFFFFF
                        DWCRC = DWCRC Xor DWPolynomial
                    Else
                        DWCRC = ((DWCRC And &HFFFFFFFE) \ 2&) And &H7FFFFFFF
                    End If
                Next j
                CRC32Table(i) = DWCRC
            Next i

            'Calculating CRC32 Hash
            Do While (Count > 0)
                For i = 0 To Count - 1
                    ' The CRC's low byte XOR the input byte selects the table entry for the
                    ' byte-wise update.
                    n = ((CRC32Result And &HFF) Xor Buffer(i))
                    ' Masking off the low byte makes the division by 256 exact, and FFFFFF removes
                    ' the sign-extended top byte, giving an unsigned 8-bit shift.
                    CRC32Result = ((CRC32Result And &HFFFFFF00) \ &H100) And &HFFFFFF 'SHR 8
                    CRC32Result = CRC32Result Xor CRC32Table(n)
                Next i
                Count = FS.Read(Buffer, 0, ReadSize)
            Loop
            FS.Close()
            ' Not applies the final inversion that undoes the all-ones start.
            GetCRC32 = Hex(Not (CRC32Result))
        Catch ex As Exception
            GetCRC32 = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the 20-byte HMAC-SHA1 of a file, keyed with the UTF-16 bytes of a fixed string; True
    ''' selects the managed SHA-1 implementation. A missing path throws FileNotFoundException before
    ''' any stream opens.
    ''' </summary>
    Function GeraChecksum(ByVal filePath As String) As Byte()
        If Not My.Computer.FileSystem.FileExists(filePath) Then
            Throw New System.IO.FileNotFoundException()
        End If
        Dim inputStream As System.IO.Stream
        Dim checkSum As Byte()
        Dim securityKey As Byte() = New System.Text.UnicodeEncoding().GetBytes("CHECKSUM_KEY_PLACEHOLDER")
        Dim myhmacsha1 As New System.Security.Cryptography.HMACSHA1(securityKey, True)
        inputStream = New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        checkSum = myhmacsha1.ComputeHash(inputStream)
        inputStream.Close()
        Return checkSum
    End Function

    ''' <summary>
    ''' Stores one note detail under header id, with registro 2, natureza SERV, modelo 01, a blank
    ''' three-character serie and fifteen zeros for the substituted number. These fixed values give
    ''' the exact widths GeraArquivoTxt checks. Values go in by position, so the VALUES order must
    ''' match the table's columns.
    ''' </summary>
    Public Sub GravaDadosDetalhe(ByVal estado As String, ByVal cpfcnpjdest As String, ByVal tipo As String, ByVal cpfcnpj As String, ByVal codigonf As String, ByVal valorTotal As Decimal, ByVal data_emissao As Date, ByVal cancelada As String, ByVal id As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "INSERT INTO tb_tse_notasemitidas VALUES (@registro,@uf,@cnpj_destinatario,@tipo_emitente,@cnpj_cpf_emitente,@natureza,@modelo_nota,@data_emissao,@serie,@numero,@numero_substituida,@valor_total,@chave_acesso,@url,@cancelada,@id)"
        cmd.Parameters.Add("@registro", SqlDbType.Int).Value = 2
        cmd.Parameters.Add("@uf", SqlDbType.VarChar, 2).Value = estado
        cmd.Parameters.Add("@cnpj_destinatario", SqlDbType.VarChar, 14).Value = cpfcnpjdest
        cmd.Parameters.Add("@tipo_emitente", SqlDbType.VarChar, 1).Value = tipo
        cmd.Parameters.Add("@cnpj_cpf_emitente", SqlDbType.VarChar, 14).Value = cpfcnpj
        cmd.Parameters.Add("@natureza", SqlDbType.VarChar, 4).Value = "SERV"
        cmd.Parameters.Add("@modelo_nota", SqlDbType.VarChar, 3).Value = "01"
        ' The date is stored as ddMMyyyy text so GeraArquivoTxt can copy it straight into the
        ' eight-character slot.
        cmd.Parameters.Add("@data_emissao", SqlDbType.VarChar).Value = data_emissao.ToString("ddMMyyyy")
        cmd.Parameters.Add("@serie", SqlDbType.VarChar, 3).Value = "   "
        cmd.Parameters.Add("@numero", SqlDbType.VarChar, 15).Value = codigonf
        cmd.Parameters.Add("@numero_substituida", SqlDbType.VarChar, 15).Value = "000000000000000"
        cmd.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valorTotal
        cmd.Parameters.Add("@chave_acesso", SqlDbType.VarChar).Value = ""
        cmd.Parameters.Add("@url", SqlDbType.VarChar).Value = wsite
        ' Keeps the cancellation text from its tenth character on; an empty text, or one of nine
        ' characters or fewer, stores an empty string, which the export reads as active.
        cmd.Parameters.Add("@cancelada", SqlDbType.VarChar).Value = Mid(cancelada, 10)
        cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Stores one permit detail under id_header, naming its columns; both dates become ddMMyyyy
    ''' text, filling exactly eight characters each in the 232-character record.
    ''' </summary>
    Public Sub GravaDadosDetalhePermissionados(ByVal id_header As Double, ByVal registro As Integer, ByVal tipo_pessoa As String, ByVal cpf_cnpj As String, ByVal nome As String, ByVal data_permissao As Date, ByVal data_validade As Date, ByVal tipo_permissao As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "INSERT INTO tb_tse_permissionarios(id_header, registro,tipo_pessoa,cpf_cnpj,nome,data_permissao,data_validade,tipo_permissionario) VALUES (@id_header, @registro,@tipo_pessoa,@cpf_cnpj,@nome,@data_permissao,@data_validade,@tipo_permissionario)"
        cmd.Parameters.Add("@id_header", SqlDbType.BigInt).Value = id_header
        cmd.Parameters.Add("@registro", SqlDbType.Int).Value = 2
        cmd.Parameters.Add("@tipo_pessoa", SqlDbType.VarChar, 1).Value = tipo_pessoa
        cmd.Parameters.Add("@cpf_cnpj", SqlDbType.VarChar, 14).Value = cpf_cnpj
        cmd.Parameters.Add("@nome", SqlDbType.VarChar, 100).Value = nome
        cmd.Parameters.Add("@data_permissao", SqlDbType.VarChar, 8).Value = data_permissao.ToString("ddMMyyyy")
        cmd.Parameters.Add("@data_validade", SqlDbType.VarChar, 8).Value = data_validade.ToString("ddMMyyyy")
        cmd.Parameters.Add("@tipo_permissionario", SqlDbType.VarChar, 100).Value = tipo_permissao
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts the header row for one export and returns its identity, or 0 when the insert affects
    ''' no row. The CNPJ and state code come from BuscaDadosEmpresa through listDados,
    ''' numero_remessa is the current year and month as a yyyyMM integer, and the lote comes from
    ''' GeraNumLote for the same layout name.
    ''' </summary>
    Public Function GravaDadosHeader(ByVal cpfcnpj As String, ByVal tipo As String)
        Dim nLinhasAfetadas As Double = 0
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "INSERT INTO tb_tse_header VALUES (@registro,@uf,@cnpj,@data_processamento,@numero_notificacao,@numero_remessa,@numero_lote,@numero_correcao,@numero_lote_correcao,@versao_layout,@espaco,@nome_layout)"

        Dim numero_remessa As String = DateTime.Now.ToString("yyyyMM")

        BuscaDadosEmpresa()
        cmd.Parameters.Add("@registro", SqlDbType.Int).Value = 1
        cmd.Parameters.Add("@uf", SqlDbType.VarChar, 2).Value = listDados(1)
        cmd.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = listDados(0)
        cmd.Parameters.Add("@data_processamento", SqlDbType.DateTime).Value = DateTime.Now
        cmd.Parameters.Add("@numero_notificacao", SqlDbType.Int).Value = 0
        cmd.Parameters.Add("@numero_remessa", SqlDbType.Int).Value = Convert.ToInt32(numero_remessa)
        cmd.Parameters.Add("@numero_lote", SqlDbType.Int).Value = GeraNumLote(tipo)
        cmd.Parameters.Add("@numero_correcao", SqlDbType.Int).Value = 0
        cmd.Parameters.Add("@numero_lote_correcao", SqlDbType.Int).Value = 0
        cmd.Parameters.Add("@versao_layout", SqlDbType.Int, 3).Value = 120
        ' ATSEPER headers declare 167 characters of filler and other headers 331; an empty string
        ' is stored either way, and GeraArquivoTxt adds its own spaces.
        If tipo = "ATSEPER" Then
            cmd.Parameters.Add("@espaco", SqlDbType.VarChar, 167).Value = ""
        Else
            cmd.Parameters.Add("@espaco", SqlDbType.VarChar, 331).Value = ""
        End If
        cmd.Parameters.Add("@nome_layout", SqlDbType.VarChar, 7).Value = tipo
        If conn.State = ConnectionState.Closed Then conn.Open()
        nLinhasAfetadas = cmd.ExecuteNonQuery
        If nLinhasAfetadas > 0 Then
            ' @@IDENTITY is per session, so fIdentity has to run before conn.Close, while the
            ' insert's session is still open.
            nLinhasAfetadas = fIdentity()
        End If
        conn.Close()
        ' Clearing the list gives the next header a fresh pair, since BuscaDadosEmpresa only
        ' appends.
        listDados.Clear()
        Return nLinhasAfetadas
    End Function
    ''' <summary>
    ''' Reads the last identity generated on conn's session; any failure, including a NULL identity
    ''' that cannot parse, returns -99.
    ''' </summary>
    Public Function fIdentity() As Integer
        Try
            Dim dt As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(dt)
            Return Integer.Parse(dt.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Returns 1 when no header has that layout name, otherwise the highest numero_lote plus one;
    ''' with lotes 1, 2 and 3 on record, it returns 4. Any error returns 0.
    ''' </summary>
    Public Function GeraNumLote(ByVal tipo As String)
        Dim retorno As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_tse_header where nome_layout = @tipo"
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar).Value = If(tipo, "")
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim Total As Integer = cmd.ExecuteScalar
            conn.Close()
            If Total > 0 Then
                cmd.CommandText = "Select max(numero_lote) from tb_tse_header where nome_layout = @tipo"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                retorno = cmd.ExecuteScalar + 1
                conn.Close()
                Return retorno
            End If
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Counts rows for the document in the current WkExercicio; the note exports treat any positive
    ''' count as a candidate. Only text equal to the stored 14-character cnpj from Importar matches.
    ''' </summary>
    Public Function ConsultaCandidato(ByVal cpfcnpj)
        Dim Total As Integer
        Dim oCmd As New SqlClient.SqlCommand("", conn)
        oCmd.CommandText = "Select count(*) from tb_tse_prestador where cnpj = @cnpj and exercicio=@exercicio"
        oCmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        oCmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        oCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Total = oCmd.ExecuteScalar
        conn.Close()
        Return Total
    End Function

    ''' <summary>
    ''' Routes an export. tipo nota uses nfs_nota when it has rows, otherwise the web database
    ''' described by the notaeletronica row of tb_configuracao_web; any other tipo runs the permit
    ''' export. Success gives back an empty string or Nothing. Otherwise the result is a message for
    ''' the caller, or, after an exception, the result of the MsgBox that showed it.
    ''' </summary>
    Public Function Consultar(ByVal datainicial As Date, ByVal datafinal As Date, ByVal tipo As String)
        Try
            Dim estado As String = ""
            Dim usuario As String = ""
            Dim senha As String = ""
            Dim dbase As String = ""
            Dim porta As String = ""
            Dim Mensagem As String = ""
            Dim versao As String
            Dim DtMat = New DataSet
            If tipo = "nota" Then
                If VerificaNota() > 0 Then
                    ConsultaNova(datainicial, datafinal)
                Else
                    Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
                    da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
                    da.Fill(DtMat)
                    If DtMat.Tables(0).Rows.Count > 0 Then
                        Dim drmat = DtMat.Tables(0).Rows(0)
                        ' estado receives the host name. porta is left out of the emptiness check
                        ' below, so an empty port is still passed to ConectaInternet.
                        estado = drmat("host_name").ToString
                        dbase = drmat("data_base").ToString
                        porta = drmat("porta").ToString
                        usuario = drmat("usuario").ToString
                        ' The stored senha passes through Crypt before it is used.
                        senha = Crypt(drmat("senha"))
                        versao = drmat("versao").ToString
                        wsite = drmat("site").ToString
                        If estado = "" Or dbase = "" Or usuario = "" Or senha = "" Or versao = "" Then
                            Return "Parâmetros de configuração inválido!"
                        Else
                            ' An empty string from ConectaInternet means connected; any other text
                            ' is returned as the message, and Consulta is not run.
                            Mensagem = ConectaInternet(estado, usuario, senha, dbase, porta)
                            If Mensagem = "" Then
                                Consulta(datainicial, datafinal)
                            End If
                            Return Mensagem
                        End If
                    Else
                        Return "Configurar conexão com o banco de dados web"
                    End If
                End If
            Else
                ConsultaPermissionados(datainicial, datafinal)
            End If
        Catch ex As Exception
            Return MsgBox(ex.Message & "Erro!", MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Returns the versao of the notaeletronica web configuration row, or an empty string when that
    ''' row does not exist.
    ''' </summary>
    Public Function BuscaCodigoSistemaOnline()
        Dim DtMat = New DataSet
        Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
        da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
        da.Fill(DtMat)
        If DtMat.Tables(0).Rows.Count > 0 Then
            Return DtMat.Tables(0).Rows(0)("versao").ToString
        Else
            Return ""
        End If
    End Function
End Class
