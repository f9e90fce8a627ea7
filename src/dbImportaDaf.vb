' Imports a fixed-width Simples Nacional DAF text file into a header table
' (tb_simplesnacional_daf) and a detail table (tb_simplesnacional_daf_det), and later posts each
' detail as a paid financial entry. ImportarDAF reads the file line by line and acts on the first
' character. A '1' line creates the header, whose identity becomes the id for the following
' details. A '2' line is checked against the taxpayer register and inserted with importado S or N.
' A '9' line writes the file total onto the header. GravaCreditos then reads a header's details,
' resolves each taxpayer with BuscarCadastro, picks the first free instalment, writes through
' objGeral and marks the header validated; origem_daf decides which register table every lookup
' queries, and all database methods share the connection conn.
Imports System.Data.SqlClient


''' <summary>
''' The only state the class keeps is objGeral; the connection, the exercise year, the user code and
''' the form all come from outside the class.
''' </summary>
Public Class dbImportaDaf
    '*** Objeto para acessar o banco de dados 
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Counts the tb_parametros rows for the current WkExercicio whose daf_origem is
    ''' 'Contribuinte'. The result is a string that the other methods take as their origem_daf
    ''' argument.
    ''' </summary>
    Public Function origem_daf()
        '***************************************************************************************************************************
        '***** PEGA A ORIGEM (FISCAL OU CONTRIBUINTE) DO DAF NOS PARAMETROS DO SISTEMA *****
        '***************************************************************************************************************************
        Try
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            Dim _valor As Integer = 0
            ' Closed first because opening an already open SqlConnection raises an exception;
            ' closing an already closed one does nothing.
            conn.Close()
            cmd.CommandText = "SELECT COUNT(*) FROM tb_parametros WHERE exercicio = " & WkExercicio & " and daf_origem = 'Contribuinte'"
            conn.Open()
            _valor = cmd.ExecuteScalar()
            ' Left closed, so the next method can open it without error.
            conn.Close()
            ' For example, a count of 0 gives "Fiscal" and a count of 2 gives "Contribuinte"; any
            ' count above zero gives the same result.
            If _valor = 0 Then
                Return "Fiscal"
            Else
                Return "Contribuinte"
            End If
        Catch ex As Exception
            ' Any failure falls back to "Fiscal", the same answer as finding no matching parameter
            ' row.
            Return "Fiscal"
        End Try
    End Function

    ''' <summary>
    ''' Returns the number of register rows that match the 14-character document number from the
    ''' file. ImportarDAF treats a count above 0 as found. A non-empty cpf flag means the stored
    ''' number is left-padded with zeros before comparison.
    ''' </summary>
    Public Function Verificar_CNPJ(ByVal CNPJ As String, ByVal origem_daf As String, ByVal cpf As String)
        '***************************************************************************************************************************
        '***** VERIFICAR SE O CNPJ EXISTE NO CONTRIBUINTE (TB_CADASTRO)
        '***************************************************************************************************************************
        Try
            Dim _txt As String = ""
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            ' "Fiscal" queries tb_cadastro_fiscal.cpfcnpj; any other origin value queries
            ' tb_contribuinte, using either cnpj or cpf.
            If origem_daf = "Fiscal" Then
                If cpf = "" Then
                    _txt = "SELECT COUNT(*) FROM tb_cadastro_fiscal WHERE cpfcnpj = @cnpj"
                Else
                    ' Pads the stored number with zeros up to 14 digits. For example, an 11-digit
                    ' value gets 3 leading zeros, so it can equal the zero-padded field read from
                    ' the file.
                    _txt = "SELECT COUNT(*) FROM tb_cadastro_fiscal WHERE replicate('0', 14 - len(convert(char,cpfcnpj))) + convert(char,cpfcnpj) = @cnpj"
                End If
            Else
                If cpf = "" Then
                    _txt = "SELECT COUNT(*) FROM tb_contribuinte WHERE cnpj = @cnpj"
                Else
                    ' Uses the same padding on the cpf column; counting the padded expression
                    ' counts the matching rows, because a row that matches is never null.
                    _txt = "SELECT COUNT(replicate('0', 14 - len(convert(char,cpf))) + convert(char,cpf)) as w FROM tb_contribuinte WHERE replicate('0', 14 - len(convert(char,cpf))) + convert(char,cpf) = @cnpj"
                End If
            End If

            conn.Close()
            cmd.CommandText = _txt
            cmd.Parameters.Add("@cnpj", SqlDbType.VarChar).Value = CNPJ
            conn.Open()
            ' Assigning to the function name sets the return value. The connection is left open
            ' here; the next method closes it or checks its state before opening.
            Verificar_CNPJ = cmd.ExecuteScalar()

        Catch ex As Exception
            '*** ERRO NA VERFICACAO, SE CONSIDERARA QUE O CNPJ NAO EXISTE !!! 
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts only headers already marked validado='S', so a file that was imported but never
    ''' posted by GravaCreditos does not count. Errors give 0.
    ''' </summary>
    Public Function Verificar_Data_Arquivo(ByVal DATA As DateTime)
        '***************************************************************************************************************************
        '***** VERIFICA SE O ARQUIVO JÁ FOI IMPORTADO PELA DATA DE GERAÇÃO DO ARQUIVO
        '***************************************************************************************************************************
        Try
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            conn.Close()
            cmd.CommandText = "SELECT COUNT(*) FROM tb_simplesnacional_daf WHERE data_geracao_arquivo = @data and validado='S'"
            cmd.Parameters.Add("@data", SqlDbType.Date).Value = DATA
            conn.Open()
            Verificar_Data_Arquivo = cmd.ExecuteScalar()

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Counts the financial rows matching the full key. GravaCreditos calls this in a loop to find
    ''' the lowest instalment number that has no row yet. An error returns 0, which that loop reads
    ''' as a free number.
    ''' </summary>
    Public Function Verificar_Parcela_Finan(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        '***************************************************************************************************************************
        '***** VERIFICA SE A PARCELA JÁ EXISTE NO CADASTRO FINANCEIRO
        '***************************************************************************************************************************
        Try
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            conn.Close()
            cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and parcela = " & parcela & " and cddivida = " & cddivida & " and cdsubdivida = " & cdsubdivida & ""
            conn.Open()
            Verificar_Parcela_Finan = cmd.ExecuteScalar()

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same check as Verificar_Data_Arquivo, but by file name. It also counts only headers that
    ''' ValidarDAf has marked.
    ''' </summary>
    Public Function Verificar_Arquivo(ByVal nome As String)
        '***************************************************************************************************************************
        '***** VERIFICAR SE O ARQUIVO JÁ FOI IMPORTADO PELO NOME DO ARQUIVO
        '***************************************************************************************************************************
        Try
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            conn.Close()
            cmd.CommandText = "SELECT COUNT(*) FROM tb_simplesnacional_daf WHERE arquivo = @nome and validado='S'"
            cmd.Parameters.Add("@nome", SqlDbType.VarChar).Value = nome
            conn.Open()
            Verificar_Arquivo = cmd.ExecuteScalar()

        Catch ex As Exception
            Return 0
        End Try
    End Function
    
    ''' <summary>
    ''' Counts the details of a header that had no register match at import time (importado='N'). On
    ''' error it returns 1, so a failure looks like pending rows rather than none.
    ''' </summary>
    Public Function Validar(ByVal id As Double)
        '***************************************************************************************************************************
        '***** VERIFICA SE HÁ REGISTROS DO DAF NÃO IMPORTADOS
        '***************************************************************************************************************************
        Try
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            conn.Close()
            cmd.CommandText = "SELECT COUNT(*) FROM tb_simplesnacional_daf_det WHERE id_daf = @id and importado='N'"
            cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            conn.Open()
            Validar = cmd.ExecuteScalar()

        Catch ex As Exception
            Return 1
        End Try
    End Function
    ''' <summary>
    ''' Returns the new header id as text on success, an empty string if the file does not exist, or
    ''' "Erro na Importação" on any failure. Fields are read by 1-based column positions with Mid.
    ''' </summary>
    Public Function ImportarDAF(ByVal NOME_ARQUIVO As String, ByVal CAMINHO_ARQUIVO As String, ByVal origem_daf As String)
        '***************************************************************************************************************************
        '***** IMPORTAR O ARQUIVO TXT 
        '***************************************************************************************************************************
        Dim _ErroGrava As String = ""
        ' Holds the id of the latest header line, and every detail and trailer after it is tied to
        ' that id. A detail that comes before any header line is stored with id 0.
        Dim _id_header As Double = 0
        Dim _pagGerado As String = ""
        Try
            '****************************************************************************************************************
            '***** LE CABECALHO PARA GERAR REGISTRO HEADER
            '****************************************************************************************************************
            '*** FILESTREAM PARA IMPORTACAO CABECALHO
            If System.IO.File.Exists(CAMINHO_ARQUIVO) Then
                ' The Using block disposes of the reader on every exit, including the early Return
                ' on a detail error.
                Using s1 As New System.IO.StreamReader(CAMINHO_ARQUIVO)
                Dim txt1 As String = ""
                '*** LE PRIMAIRA LINHA DO ARQUIVO
                txt1 = s1.ReadLine()
                Dim SEQUENCIA_REGISTRO_HEADER As Integer = 0
                '*** ENQUANTO LINHA DIFERENTE DE NULO
                While txt1 <> Nothing
                    '*** IMPORTA PRIMEIRA LINHA
                    If Mid(txt1, 1, 1) = 1 Then
                        SEQUENCIA_REGISTRO_HEADER = Trim(Mid(txt1, 1, 1))
                        ' Year, month and day are taken from columns 30-33, 34-35 and 36-37 and
                        ' rearranged into day/month/year text. That text is later turned into a
                        ' Date, so it depends on the current culture's day/month order.
                        Dim DATA_GERACAO_HEADER As String = Trim(Mid(txt1, 36, 2) & "/" & Mid(txt1, 34, 2) & "/" & Mid(txt1, 30, 4))
                        Dim DATA_CREDITO_HEADER As String = Trim(Mid(txt1, 85, 2) & "/" & Mid(txt1, 83, 2) & "/" & Mid(txt1, 79, 4))
                        '*** GRAVA REGISTRO HEADER
                        _id_header = GravaRegistroHeader(NOME_ARQUIVO, DATA_GERACAO_HEADER, DATA_CREDITO_HEADER)
                    End If

                    '*** IMPORTA REGISTRO DETALHE
                    If Mid(txt1, 1, 1) = 2 Then
                        Dim wcpf As String = ""
                        ' All zeros in columns 55-68 leave wcpf empty; any other content sets it
                        ' to "S". The flag picks the padded lookup in Verificar_CNPJ and is stored
                        ' with the row for BuscarCadastro.
                        If Mid(txt1, 55, 14) = "00000000000000" Then
                            wcpf = ""
                        Else
                            wcpf = "S"
                        End If
                        Dim SEQUENCIA_REGISTRO As Integer = 0
                        SEQUENCIA_REGISTRO = Trim(Mid(txt1, 1, 1))
                        SEQUENCIA_REGISTRO = Trim(Mid(txt1, 1, 1))
                        Dim DATA_ARRECADACAO_DET As String = Trim(Mid(txt1, 16, 2) & "/" & Mid(txt1, 14, 2) & "/" & Mid(txt1, 10, 4))
                        Dim DATA_VENCIMENTO_DET As String = Trim(Mid(txt1, 24, 2) & "/" & Mid(txt1, 22, 2) & "/" & Mid(txt1, 18, 4))
                        ' The taxpayer document number used for both lookups comes from columns
                        ' 75-88.
                        Dim CNPJ_CONTRIBUINTE_DET As String = Trim(Mid(txt1, 75, 14))
                        ' Text that is not numeric fails the Integer conversion. The outer handler
                        ' then returns "Erro na Importação", and rows inserted before this line
                        ' stay in the database.
                        Dim ANO_COMPETENCIA_DET As Integer = Trim(Mid(txt1, 101, 4))
                        Dim MES_COMPETENCIA_DET As Integer = Trim(Mid(txt1, 105, 2))
                        ' Amounts are 15 integer digits and 2 decimal digits joined with a comma.
                        ' For example, "000000000001234" and "56" become "000000000001234,56",
                        ' which converts to 1234.56 under a culture that uses a comma as the
                        ' decimal separator.
                        Dim VALOR_PRINCIPAL_DET As Decimal = Mid(txt1, 107, 15) & "," & Mid(txt1, 122, 2)
                        Dim VALOR_MULTA_DET As Decimal = Mid(txt1, 124, 15) & "," & Mid(txt1, 139, 2)
                        Dim VALOR_JUROS_DET As Decimal = Mid(txt1, 141, 15) & "," & Mid(txt1, 156, 2)
                        Dim VALOR_AUTENTICACAO_DET As Decimal = Mid(txt1, 205, 15) & "," & Mid(txt1, 220, 2)
                        Dim NUMERO_AUTENTICADO_DET As String = Trim(Mid(txt1, 222, 23))
                        Dim BANCO_ARRECADADOR_DET As String = Trim(Mid(txt1, 245, 3))
                        Dim AGENCIA_ARRECADADORA_DET As String = Trim(Mid(txt1, 248, 4))
                        Dim GUIA_SERPRO_DET As String = Trim(Mid(txt1, 462, 17))

                        '*** INDICANDO SE JA FOI IMPORTADO OU NAO
                        Dim IMPORTACAO_DET As String = ""
                        ' "S" means the register had a match at import time. "N" rows are the ones
                        ' Validar later counts.
                        If Verificar_CNPJ(CNPJ_CONTRIBUINTE_DET, origem_daf, wcpf) > 0 Then
                            IMPORTACAO_DET = "S"
                        Else
                            IMPORTACAO_DET = "N"
                        End If
                        ' Returns an empty string on success, otherwise a fixed message.
                        _ErroGrava = GravaRegistroDetalhe(_id_header,
                                     DATA_ARRECADACAO_DET,
                                     DATA_VENCIMENTO_DET,
                                     CNPJ_CONTRIBUINTE_DET,
                                     ANO_COMPETENCIA_DET,
                                     MES_COMPETENCIA_DET,
                                     VALOR_PRINCIPAL_DET,
                                     VALOR_MULTA_DET,
                                     VALOR_JUROS_DET,
                                     VALOR_AUTENTICACAO_DET,
                                     NUMERO_AUTENTICADO_DET,
                                     BANCO_ARRECADADOR_DET,
                                     AGENCIA_ARRECADADORA_DET,
                                     GUIA_SERPRO_DET,
                                     IMPORTACAO_DET,
                                     wcpf)
                        '=====================================================================
                        If _ErroGrava <> "" Then
                            ' Stops at the first failed detail. The header and the details already
                            ' inserted remain, and the trailer total is not written.
                            MsgBox(_ErroGrava)
                            Return "Erro na Importação"
                        End If
                    End If
                    '*** GRAVAR O TOTAL NO HEADER
                    If Mid(txt1, 1, 1) = 9 Then
                        Dim IDENTIFICACAO_REGISTRO_TRAILER As String = "" : Dim NUMERO_RETORNO As String = "" : Dim NUMERO_TOTAL_RETORNO As String = "" : Dim TOTAL_RECEBIDOS_TRAILER As Decimal = 0
                        IDENTIFICACAO_REGISTRO_TRAILER = Trim(Mid(txt1, 1, 1))
                        NUMERO_RETORNO = Trim(Mid(txt1, 2, 8))
                        NUMERO_TOTAL_RETORNO = Trim(Mid(txt1, 10, 6))
                        ' The file total uses the same 15+2 digit layout, starting at column 16.
                        TOTAL_RECEBIDOS_TRAILER = Mid(txt1, 16, 15) & "," & Mid(txt1, 31, 2)
                        ' Writes the total onto the header currently held in _id_header. Errors
                        ' are shown by GravarTrailer_Daf and do not stop the import.
                        GravarTrailer_Daf(_id_header, TOTAL_RECEBIDOS_TRAILER)
                    End If
                    ' The loop ends when ReadLine returns Nothing at end of file. Because VB
                    ' treats an empty string as equal to Nothing, a blank line also ends the loop.
                    txt1 = s1.ReadLine()
                End While
                End Using
                ' Becomes "0" if the file had no header line.
                _pagGerado = _id_header
            End If
            ' An empty string here means the file path did not exist.
            Return _pagGerado
        Catch ex As Exception
            Return "Erro na Importação"
        End Try


    End Function
    ''' <summary>
    ''' Inserts the header with the current time and WkCodUsuario, then reads the new identity.
    ''' Returns that id, or Nothing on error.
    ''' </summary>
    Public Function GravaRegistroHeader(ByVal NOME_ARQUIVO As String, ByVal DATA_GERACAO_HEADER As String, ByVal DATA_CREDITO_HEADER As String)
        '***************************************************************************************************************************
        '***** GRAVA REGISTRO HEADER NA TABELA tb_simplesnacional_daf  
        '***************************************************************************************************************************
        Try
            Dim _key As Double = 0
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            '*** INCLUSAO DE CABECALHO
            cmd.CommandText = "INSERT INTO tb_simplesnacional_daf(data_importacao,usuario,arquivo,data_geracao_arquivo,data_credito) VALUES(@data_importacao,@usuario,@arquivo,@data_geracao_arquivo,@data_credito)"
            cmd.Parameters.Add("@data_importacao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.VarChar).Value = WkCodUsuario
            cmd.Parameters.Add("@arquivo", SqlDbType.VarChar).Value = NOME_ARQUIVO
            ' The day/month/year text is converted to Date when the command runs.
            cmd.Parameters.Add("@data_geracao_arquivo", SqlDbType.Date).Value = DATA_GERACAO_HEADER
            cmd.Parameters.Add("@data_credito", SqlDbType.Date).Value = DATA_CREDITO_HEADER
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            '== gravar a matriz
            _key = cmd.ExecuteNonQuery()
            If _key > 0 Then
                ' Must run before conn.Close, because @@IDENTITY is scoped to the session that did
                ' the insert.
                _key = fIdentity()
            End If
            conn.Close()
            cmd = Nothing
            Return _key
        Catch ex As Exception
            ' Nothing becomes 0 when the caller stores it in a Double.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Inserts one detail row linked to ID_RETORNO. Returns an empty string on success or a fixed
    ''' message on any error.
    ''' </summary>
    Public Function GravaRegistroDetalhe( _
                                        ByVal ID_RETORNO As Double, _
                                        ByVal DATA_ARRECADACAO_DET As String, _
                                        ByVal DATA_VENCIMENTO_DET As String, _
                                        ByVal CNPJ_CONTRIBUINTE_DET As String, _
                                        ByVal ANO_COMPETENCIA_DET As Integer, _
                                        ByVal MES_COMPETENCIA_DET As Integer, _
                                        ByVal VALOR_PRINCIPAL_DET As Decimal, _
                                        ByVal VALOR_MULTA_DET As Decimal, _
                                        ByVal VALOR_JUROS_DET As Decimal, _
                                        ByVal VALOR_AUTENTICACAO_DET As Decimal, _
                                        ByVal NUMERO_AUTENTICADO_DET As String, _
                                        ByVal BANCO_ARRECADADOR_DET As String, _
                                        ByVal AGENCIA_ARRECADADORA_DET As String, _
                                        ByVal GUIA_SERPRO_DET As String, _
                                        ByVal IMPORTACAO_DET As String, ByVal wcpf As String)
        '***************************************************************************************************************************
        '***** GRAVA REGISTRO DETALHE 
        '***************************************************************************************************************************
        Try
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_simplesnacional_daf_det(id_daf,data_arrecadacao,vencimento,cnpj_contribuinte,ano_competencia,mes_competencia,valor_principal,valor_multa,valor_juros,valor_autenticado,numero_autentic,banco_arrecada,agencia_arrecada,guia_serpro,importado,cpf) VALUES(@id_daf,@data_arrecadacao,@vencimento,@cnpj_contribuinte,@ano_competencia,@mes_competencia,@valor_principal,@valor_multa,@valor_juros,@valor_autenticado,@numero_autentic,@banco_arrecada,@agencia_arrecada,@guia_serpro,@importado,@cpf)"
            cmd.Parameters.Add("@id_daf", SqlDbType.BigInt).Value = ID_RETORNO
            cmd.Parameters.Add("@data_arrecadacao", SqlDbType.DateTime).Value = "#" & DATA_ARRECADACAO_DET & "#"
            cmd.Parameters.Add("@vencimento", SqlDbType.DateTime).Value = "#" & DATA_VENCIMENTO_DET & "#"
            cmd.Parameters.Add("@cnpj_contribuinte", SqlDbType.VarChar).Value = CNPJ_CONTRIBUINTE_DET
            cmd.Parameters.Add("@ano_competencia", SqlDbType.Int).Value = ANO_COMPETENCIA_DET
            cmd.Parameters.Add("@mes_competencia", SqlDbType.Int).Value = MES_COMPETENCIA_DET
            cmd.Parameters.Add("@valor_principal", SqlDbType.Decimal).Value = VALOR_PRINCIPAL_DET
            cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = VALOR_MULTA_DET
            cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = VALOR_JUROS_DET
            cmd.Parameters.Add("@valor_autenticado", SqlDbType.Decimal).Value = VALOR_AUTENTICACAO_DET
            cmd.Parameters.Add("@numero_autentic", SqlDbType.VarChar).Value = NUMERO_AUTENTICADO_DET
            cmd.Parameters.Add("@banco_arrecada", SqlDbType.VarChar).Value = BANCO_ARRECADADOR_DET
            cmd.Parameters.Add("@agencia_arrecada", SqlDbType.VarChar).Value = AGENCIA_ARRECADADORA_DET
            cmd.Parameters.Add("@guia_serpro", SqlDbType.VarChar).Value = GUIA_SERPRO_DET
            cmd.Parameters.Add("@importado", SqlDbType.VarChar).Value = IMPORTACAO_DET
            ' Stores the CPF flag, so GravaCreditos can repeat the same padded or unpadded lookup
            ' later.
            cmd.Parameters.Add("@cpf", SqlDbType.VarChar).Value = wcpf
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro na Gravação da Tabela Detalhes!"
        End Try
    End Function
    ''' <summary>
    ''' Stores the trailer total on the header row. Failures are reported only by a message box and
    ''' are not returned to the caller.
    ''' </summary>
    Public Sub GravarTrailer_Daf(ByVal ID_RETORNO As Double, ByVal TOTAL_RECEBIDOS_TRAILER As Decimal)
        '***************************************************************************************************************************
        '***** GRAVA O TOTAL DAS GUIAS DO ARQUIVO
        '***************************************************************************************************************************
        Try
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            cmd.CommandText = "UPDATE tb_simplesnacional_daf SET valor_total_recebido = @total WHERE id = " & ID_RETORNO
            cmd.Parameters.Add("@total", SqlDbType.Decimal).Value = TOTAL_RECEBIDOS_TRAILER
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro na Atualização de Valor!")
        End Try
    End Sub

    Public Function fIdentity() As Double
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            Return Double.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Returns the header's credit date, or the default Date value if the column is null. When the
    ''' header row is missing, Rows(0) raises; the handler shows a message and returns DBNull.Value,
    ''' and GravaCreditos fails when it assigns that to a Date.
    ''' </summary>
    Public Function BuscaDataCredito(ByVal id As Double)
        Dim _DATA As Date
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select data_credito from tb_simplesnacional_daf where id = " & id & "", conn)
            da.Fill(ds)
            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item("data_credito")) Then
                    ' The conversion goes through text, so it uses the current culture.
                    _DATA = .Item("data_credito").ToString
                End If
            End With
            Return _DATA

        Catch ex As Exception
            MsgBox("Erro na Data do Credito!")
            Return DBNull.Value
        End Try
    End Function

    ''' <summary>
    ''' For each detail of header id, in id order, this resolves the register codes, takes the first
    ''' free instalment under sistema 7 and writes the paid records through objGeral. The value
    ''' returned is the result of the last row processed; any exception ends the loop and returns
    ''' "Erro".
    ''' </summary>
    Public Function GravaCreditos(ByVal id As Double, ByVal id_banco As Integer, ByVal origem_daf As String)
        Dim _ErroGrava As String = ""
        Dim _SISTEMA As Double = 0
        Dim _SEQSISTEMA As Double = 0
        Dim _ano As Integer = 0
        Dim _mes As Integer = 0
        Dim _wvalor As Decimal = 0.0
        Dim _wvenc As DateTime
        Dim _wcorrmonet As Decimal = 0.0
        Dim _wmulta As Decimal = 0.0
        Dim _wjuros As Decimal = 0.0
        Dim _wdatapag As DateTime
        Dim wcidade As New ArrayList
        Dim wcont As Integer = 1
        Dim wseq As Integer = 0
        Dim wcpf As String = ""
        Dim _DATA_CREDITO As Date
        '================================================
        Dim ds As New Data.DataSet
        Dim da As SqlDataAdapter
        Try
            ' Fetched once, so every row uses the same credit date.
            _DATA_CREDITO = BuscaDataCredito(id)
            da = New SqlDataAdapter("Select * from tb_simplesnacional_daf_det where id_daf = @id order by id", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                wcpf = row("cpf")
                ' When no register row matches, BuscarCadastro raises on Rows(0). That ends the
                ' whole loop with "Erro", and rows already posted stay posted.
                wcidade = BuscarCadastro(row("cnpj_contribuinte"), origem_daf, wcpf)
                ' Index 1 goes to _SISTEMA and index 0 to _SEQSISTEMA. For "Fiscal" these are
                ' contribuinte and cadastro; otherwise both are the same codigo.
                _SISTEMA = wcidade(1)
                _SEQSISTEMA = wcidade(0)
                _ano = row("ano_competencia")
                _mes = row("mes_competencia")
                _wvalor = row("valor_principal")
                _wvenc = row("vencimento")
                ' Sums principal, fine and interest. For example, 100 + 2 + 1 gives 103, which is
                ' passed as the eleventh argument of GravarFinanceiroPago.
                _wcorrmonet = row("valor_principal") + row("valor_multa") + row("valor_juros")
                _wmulta = row("valor_multa")
                _wjuros = row("valor_juros")
                _wdatapag = row("data_arrecadacao")

                ' This looks for the first instalment number not yet present for sistema 7,
                ' starting at wcont. wcont is reset to 1 for each row, so each row searches from
                ' the first instalment number. A failed check returns 0 and counts as free.
                wcont = 1
                ' For example, if instalments 1 and 2 already exist for this seqsistema, year and
                ' month, the checks for 1 and 2 return counts above 0, and wcont stops at 3.
                Do While True
151:                wseq = Verificar_Parcela_Finan(7, _SEQSISTEMA, _ano, _mes, wcont, 0, 0)
                    If wseq <= 0 Then Exit Do
                    wcont = wcont + 1
                Loop

                ' Uses the same sistema 7 and instalment number as the search. The sequence record
                ' is written only if this call returns an empty string.
                _ErroGrava = objGeral.GravarFinanceiroPago(_SISTEMA, 7, _SEQSISTEMA, _ano, _mes, wcont, 0, 0, _wvalor, _wvenc, _wcorrmonet, 0, _wjuros, _wmulta, 0, 0, _wdatapag, id_banco, _DATA_CREDITO)
                If _ErroGrava = "" Then
                    _ErroGrava = objGeral.GravarFinanceiroSeqPago(7, _SEQSISTEMA, _ano, _mes, wcont, 0, 0, 20, _wvenc, _wdatapag, _wvalor, _wvalor, 0, _wjuros, _wmulta, 0, 0)
                End If
                If _ErroGrava = "" Then
                    ' Runs after every successful row, so the header is marked validated as soon
                    ' as one row posts. Repeated calls leave the same flag.
                    ValidarDAf(id)
                End If
            Next row
            Return _ErroGrava
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Setting validado to 'S' makes Verificar_Arquivo and Verificar_Data_Arquivo count this
    ''' header.
    ''' </summary>
    Public Sub ValidarDAf(ByVal ID_RETORNO As Double)
        '***************************************************************************************************************************
        '***** MARCA O DAF COMO VALIDADO
        '***************************************************************************************************************************
        Try
            Dim cmd As SqlCommand = New SqlCommand("", conn)
            cmd.CommandText = "UPDATE tb_simplesnacional_daf SET validado = 'S' where id = " & ID_RETORNO
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro na Validação!")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the import form: clears the file box, clears the bank selection with -1, enables both
    ''' buttons and sets ID_RETORNO back to 0.
    ''' </summary>
    Public Sub Limpar()
        FrmImportaDaf.TxtArquivo.Text = ""
        FrmImportaDaf.CmbBanco.SelectedValue = -1
        FrmImportaDaf.Button1.Enabled = True
        FrmImportaDaf.btnImportarDaf.Enabled = True
        FrmImportaDaf.ID_RETORNO = 0
    End Sub
    ''' <summary>
    ''' Binds the bank combo to tb_cadbanc: id is the value and a combined label is the display
    ''' text. Under SQL Server's default null handling, a null in any concatenated column makes the
    ''' whole label null.
    ''' </summary>
    Public Sub AlimentaBanco()
        '**************************************************************************************
        '*** MONTA O COMBO COM OS BANCOS *****************************************************
        '**************************************************************************************
        Dim da As SqlDataAdapter
        Dim ds As Data.DataSet
        Try
            '*** CONTA
            da = New SqlDataAdapter("select id,banco + ' - ag: ' + agencia + ' - conta: ' + conta + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            ds = New Data.DataSet
            da.Fill(ds)
            FrmImportaDaf.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmImportaDaf.CmbBanco.DisplayMember = "nomeadd"
            FrmImportaDaf.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Returns a two-item ArrayList, with the sequence code at index 0 and the system code at index
    ''' 1. It uses the same table and padding choice as Verificar_CNPJ. There is no handler here, so
    ''' errors reach the caller.
    ''' </summary>
    Public Function BuscarCadastro(ByVal CNPJ As String, ByVal origem_daf As String, ByVal wcpf As String)
        Dim _array As New ArrayList
        Dim _campo As String = ""
        If origem_daf = "Fiscal" Then
            If wcpf = "" Then
                _campo = "Select * " & _
           "from tb_cadastro_fiscal " & _
           "where cpfcnpj = @cpfcnpj"
            Else
                _campo = "Select * " & _
                         "from tb_cadastro_fiscal " & _
                         "where replicate('0', 14 - len(convert(char,cpfcnpj))) + convert(char,cpfcnpj) = @cpfcnpj"
            End If
        Else
            If wcpf = "" Then
                _campo = "Select * " & _
           "from tb_contribuinte " & _
           "where cnpj = @cpfcnpj"
            Else
                _campo = "Select * " & _
          "from tb_contribuinte " & _
          "where replicate('0', 14 - len(convert(char,cpf))) + convert(char,cpf) = @cpfcnpj"
            End If
        End If

        Dim ds As New Data.DataSet
        Dim da As New SqlDataAdapter(_campo, conn)
        ' The 14-character size matches the document field read from the file.
        da.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = CNPJ
        da.Fill(ds)
        ' Only the first matching row is used. If nothing matches, Rows(0) raises an exception.
        With ds.Tables(0).Rows(0)
            If origem_daf = "Fiscal" Then
                ' "Fiscal" puts cadastro at index 0 and contribuinte at index 1; the other branch
                ' stores codigo twice, so both entries are equal.
                _array.Add(.Item("cadastro"))
                _array.Add(.Item("contribuinte"))
            Else
                _array.Add(.Item("codigo"))
                _array.Add(.Item("codigo"))
            End If
        End With
        Return _array
    End Function
End Class
