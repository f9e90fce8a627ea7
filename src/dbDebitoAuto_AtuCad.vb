' Imports a bank's automatic-debit file into the water-connection register and writes an outgoing
' file listing the customers that could not be matched. Importar checks that the "A" header names
' the chosen bank and then handles each "B" line. A matched line is shown in the grid
' (AdicionaItem), logged (GravaRegistro) and applied to tb_cadlig_agua (AtualizaCadLig); an
' unmatched one is stored by GravarOcorrencia. GravarArquivoOcorrencia later turns the pending
' occurrences into a fixed-width file of 150-character lines: an A header, C details and a Z
' trailer. Every database method shares the connection conn, opening it only when it is closed and
' closing it after each command, so the steps commit one by one with no transaction around them.
Imports System.Data.SqlClient

Public Class dbDebitoAuto_AtuCad

    Public Sub New()

    End Sub
    Public Sub Limpar()
        ' Resets the bank combo by assigning a value that relies on -1 not being a bank code.
        FrmDebitoAuto_AtuCad.CmbNome_Banco.SelectedValue = -1
    End Sub
    Public Sub AlimentaBanco()
        Try

            ' The display text is built with SQL "+", so a NULL in agencia, conta or descricao
            ' makes that entry's text NULL under SQL Server's default null-concatenation setting.
            Dim da2 As SqlDataAdapter = New SqlDataAdapter("select banco,banco + ' - ag: ' + agencia + ' - conta: ' + conta + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim data As DataSet = New DataSet
            da2.Fill(data)
            ' The bank code is the ValueMember. On any failure the list stays unfilled and the
            ' error is shown.
            FrmDebitoAuto_AtuCad.CmbNome_Banco.DataSource = data.Tables(0).DefaultView
            FrmDebitoAuto_AtuCad.CmbNome_Banco.DisplayMember = "nomeadd"
            FrmDebitoAuto_AtuCad.CmbNome_Banco.ValueMember = "banco"
        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns a Boolean through an untyped (Object) function result: True only when the path names
    ''' an existing file.
    ''' </summary>
    Public Function VerificarArquivo(caminho As String)
        If System.IO.File.Exists(caminho) = True Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Has no WHERE clause, so it marks every occurrence row as generated. GravarArquivoOcorrencia
    ''' selects only rows where gerado is null, so after this runs only occurrences added later are
    ''' written out.
    ''' </summary>
    Public Sub atualiza_ocorrencias()
        Dim lConn As SqlCommand = New SqlCommand("", conn)
        lConn.CommandText = "update tb_debitoautomatico_ocorrencias set gerado = 'S'"
        lConn.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        lConn.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Returns "Erro" when the file is missing, when the first line is not an "A" header, or on any
    ''' exception. Returns "Erro Banco" when the header names another bank, "Ocorrencia" when at
    ''' least one B line had no match, and an empty string otherwise. All positions below are
    ''' 1-based, as Mid expects.
    ''' </summary>
    Public Function Importar(caminho As String, nome_arquivo As String, banco As String)
        Dim achou As String = ""
        Dim fs As System.IO.StreamReader = Nothing
        Dim registro As String
        Dim campo_banco As String = ""
        Dim convenio As String = ""
        Dim resgistro_a As String = ""
        Dim campo_cadastro As Integer = 0
        Dim campo_agencia_debito As String = ""
        Dim campo_conta_debito As String = ""
        Dim campo_data_opcao As String = ""
        Dim ocorrencia As String = ""
        Dim busca_lig As Integer = 0
        ' The grid is cleared before the file is checked, so even a run that fails leaves it
        ' empty.
        FrmDebitoAuto_AtuCad.DtGrid.Rows.Clear()
        Try
            If System.IO.File.Exists(caminho) = True Then

            Else
                Return "Erro"

            End If
            fs = System.IO.File.OpenText(caminho)
            registro = fs.ReadLine
            If Mid(registro, 1, 1) = "A" Then
                ' The bank code is read from columns 43-45 and compared as text, so a header
                ' holding "001" fails against a selected bank "1". These are the same columns
                ' GravarArquivoOcorrencia fills with the zero-padded bank.
                campo_banco = Mid(registro, 43, 3)
                If campo_banco <> banco Then
                    ocorrencia = "Erro Banco"
                    fs.Close()
                    Return ocorrencia
                End If
                ' Runs only after the bank check passes, so a file for the wrong bank leaves
                ' earlier pending occurrences untouched.
                atualiza_ocorrencias()
                ' The agreement code spans columns 3-22 and is kept untrimmed.
                convenio = Mid(registro, 3, 20)
                ' The first pass sees the header itself, which is skipped because it is not a "B"
                ' line. Comparing a String with Nothing in VB treats Nothing as "", so an empty
                ' line ends the loop just as the end of the file does.
                While registro <> Nothing
                    If Mid(registro, 1, 1) = "B" Then
                        ' The customer identifier is read from columns 2-26 and trimmed, for
                        ' example "123" followed by 22 spaces becomes "123".
                        resgistro_a = Mid(registro, 2, 25)
                        resgistro_a = Trim(resgistro_a)
                        ' The movement code is the single character in column 150. Assigning it to
                        ' an Integer throws on a short line or a non-digit, and the Catch then
                        ' returns "Erro" after earlier lines have already been written.
                        campo_cadastro = Mid(registro, 150, 1)
                        ' Agency is columns 27-30, account is columns 31-44 (trimmed), and the
                        ' option date is columns 45-52, kept as raw text.
                        campo_agencia_debito = Mid(registro, 27, 4)
                        campo_conta_debito = Mid(registro, 31, 14)
                        campo_conta_debito = Trim(campo_conta_debito)
                        campo_data_opcao = Mid(registro, 45, 8)
                        ' A result of 0 covers both "no such connection" and a failed query,
                        ' because BuscaLig returns "0" on error.
                        busca_lig = BuscaLig(resgistro_a)
                        If busca_lig = 0 Then
                            ocorrencia = "Ocorrencia"
                            GravarOcorrencia(nome_arquivo, registro)
                        Else
                            ' AdicionaItem, GravaRegistro and AtualizaCadLig take the identifier
                            ' as a Double, so the trimmed text is converted to a number. Leading
                            ' zeros are lost (for example "00123" becomes 123), and a non-numeric
                            ' identifier throws into the Catch.
                            AdicionaItem(campo_cadastro, resgistro_a, campo_banco, campo_agencia_debito, campo_conta_debito)
                            GravaRegistro(campo_banco, convenio, resgistro_a, campo_cadastro, campo_agencia_debito, campo_conta_debito, campo_data_opcao, nome_arquivo)
                            ' AtualizaCadLig counts again using the numeric value. Its "Não
                            ' Encontrado" result also records an occurrence, even though this line
                            ' was already logged by GravaRegistro.
                            achou = AtualizaCadLig(campo_banco, resgistro_a, campo_cadastro, campo_agencia_debito, campo_conta_debito)
                            If achou = "Não Encontrado" Then
                                GravarOcorrencia(nome_arquivo, registro)
                                ocorrencia = "Ocorrencia"
                            End If
                        End If

                    End If
                    registro = fs.ReadLine()
                End While
                fs.Close()
            Else
                fs.Close()
                Return "Erro"
            End If
        Catch ex As Exception
            ' Rows inserted or updated before the failure stay in the database, because each
            ' command commits on its own.
            If fs IsNot Nothing Then fs.Close()
            Return "Erro"
        End Try
        Return ocorrencia

    End Function
    ''' <summary>
    ''' Returns an Integer count on success or the String "0" on failure; the caller's "= 0" test
    ''' treats both the same way under late binding.
    ''' </summary>
    Public Function BuscaLig(codigo As String)
        Try
            Dim cConn As SqlCommand = New SqlCommand(" ", conn)
            cConn.CommandText = "Select count(*) from tb_cadlig_agua where cadastro = @cadastro"
            cConn.Parameters.Add("@cadastro", SqlDbType.VarChar).Value = codigo
            cConn.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim registro_busca As Integer = cConn.ExecuteScalar()
            conn.Close()
            Return registro_busca
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Builds a C detail from the raw B line: columns 2-26, 27-30 and 31-44 are copied untrimmed.
    ''' The widths 1+25+4+14+40+40+25+1 add up to 150, the length GravarArquivoOcorrencia requires
    ''' when it concatenates the stored fields.
    ''' </summary>
    Public Sub GravarOcorrencia(nome_arquivo As String, texto As String)
        Dim gConn As SqlCommand = New SqlCommand(" ", conn)
        gConn.CommandText = "INSERT INTO tb_debitoautomatico_ocorrencias(nome_arquivo,data_geracao,campo1,campo2,campo3,campo4,campo5,campo6,campo7,campo8,usuario) values(@nome_arquivo,@data_geracao,@campo1,@campo2,@campo3,@campo4,@campo5,@campo6,@campo7,@campo8,@usuario)"

        gConn.Parameters.Add("@nome_arquivo", SqlDbType.VarChar, 255).Value = nome_arquivo
        gConn.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
        gConn.Parameters.Add("@campo1", SqlDbType.VarChar, 1).Value = "C"
        gConn.Parameters.Add("@campo2", SqlDbType.VarChar, 25).Value = Mid(texto, 2, 25)
        gConn.Parameters.Add("@campo3", SqlDbType.VarChar, 4).Value = Mid(texto, 27, 4)
        gConn.Parameters.Add("@campo4", SqlDbType.VarChar, 14).Value = Mid(texto, 31, 14)
        ' This message is exactly 40 characters long, so it fills campo5 with no padding.
        gConn.Parameters.Add("@campo5", SqlDbType.VarChar, 40).Value = "Identificação do cliente não localizada."
        gConn.Parameters.Add("@campo6", SqlDbType.VarChar, 40).Value = Mid(Space(40), 1, 40)
        gConn.Parameters.Add("@campo7", SqlDbType.VarChar, 25).Value = Mid(Space(25), 1, 25)
        ' The single character from column 150 goes into an Int parameter, so a missing or
        ' non-digit character makes the insert fail.
        gConn.Parameters.Add("@campo8", SqlDbType.Int).Value = Mid(texto, 150, 1)
        gConn.Parameters.Add("@usuario", SqlDbType.VarChar, 150).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then conn.Open()
        gConn.ExecuteNonQuery()
        conn.Close()
        gConn = Nothing
    End Sub
    ''' <summary>
    ''' Adds one grid row of five text cells: type, identifier, bank, agency and account. A movement
    ''' code of 1 is shown as a removal and any other code as an inclusion.
    ''' </summary>
    Public Sub AdicionaItem(tipo As Integer, cadastro As Double, banco As String, agencia As String, conta As String)
        Dim linha As New DataGridViewRow
        Dim campo_tipo As DataGridViewCell
        Dim campo_cadastro As DataGridViewCell
        Dim campo_banco As DataGridViewCell
        Dim campo_agencia As DataGridViewCell
        Dim campo_conta As DataGridViewCell
        campo_tipo = New DataGridViewTextBoxCell
        If tipo = 1 Then
            campo_tipo.Value = "Removendo Débito Automático"
        Else
            campo_tipo.Value = "Incluindo Débito Automático"
        End If
        linha.Cells.Add(campo_tipo)
        campo_cadastro = New DataGridViewTextBoxCell
        campo_cadastro.Value = cadastro
        linha.Cells.Add(campo_cadastro)
        campo_banco = New DataGridViewTextBoxCell
        campo_banco.Value = banco
        linha.Cells.Add(campo_banco)
        campo_agencia = New DataGridViewTextBoxCell
        campo_agencia.Value = agencia
        linha.Cells.Add(campo_agencia)
        campo_conta = New DataGridViewTextBoxCell
        campo_conta.Value = conta
        linha.Cells.Add(campo_conta)

        FrmDebitoAuto_AtuCad.DtGrid.Rows.Add(linha)

        linha = Nothing

    End Sub
    ''' <summary>
    ''' Writes one log row for each matched B line, with sistema fixed at 1, the current user and
    ''' time, and the option date stored as its raw 8 characters.
    ''' </summary>
    Public Sub GravaRegistro(codigo_banco As String, codigo_convenio As String, cadastro As Double, codigo_movimento As Integer, agencia_debito As String, conta As String, data_opcao As String, nome_arquivo As String)
        Dim gConn As SqlCommand = New SqlCommand(" ", conn)
        gConn.CommandText = "INSERT INTO tb_debitoautomatico_cadastro_b(usuario,data_importacao,codigo_banco,codigo_convenio,sistema,cadastro,codigo_movimento,agencia_debito,conta,data_opcao,nome_arquivo) values(@usuario,@data_importacao,@codigo_banco,@codigo_convenio,@sistema,@cadastro,@codigo_movimento,@agencia_debito,@conta,@data_opcao,@nome_arquivo)"
        gConn.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        gConn.Parameters.Add("@data_importacao", SqlDbType.DateTime).Value = Now
        gConn.Parameters.Add("@codigo_banco", SqlDbType.VarChar, 3).Value = codigo_banco
        gConn.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = codigo_convenio
        gConn.Parameters.Add("@sistema", SqlDbType.Int).Value = 1
        gConn.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        gConn.Parameters.Add("@codigo_movimento", SqlDbType.Int).Value = codigo_movimento
        gConn.Parameters.Add("@agencia_debito", SqlDbType.VarChar, 4).Value = agencia_debito
        gConn.Parameters.Add("@conta", SqlDbType.VarChar, 14).Value = conta
        gConn.Parameters.Add("@data_opcao", SqlDbType.VarChar, 8).Value = data_opcao
        gConn.Parameters.Add("@nome_arquivo", SqlDbType.VarChar, 150).Value = nome_arquivo
        If conn.State = ConnectionState.Closed Then conn.Open()
        gConn.ExecuteNonQuery()
        conn.Close()
        gConn = Nothing
    End Sub
    ''' <summary>
    ''' Returns "" after updating an existing connection, or "Não Encontrado" when none matches. A
    ''' movement code of 2 sets debito_automatico to "Sim" and any other code sets it to "Não"; in
    ''' both cases bank, account and agency are overwritten.
    ''' </summary>
    Public Function AtualizaCadLig(codigo_banco As String, cadastro As Double, codigo_movimento As Integer, agencia_debito As String, conta As String)
        Dim EncontraLig As Integer = 0
        Dim find_lig As String = ""
        Dim gConn As SqlCommand = New SqlCommand(" ", conn)
        ' The Double identifier is turned into text and embedded in the SQL, unlike the parameter
        ' used by BuscaLig.
        gConn.CommandText = "Select count(*) from tb_cadlig_agua where CADASTRO = " & cadastro & ""
        gConn.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        EncontraLig = gConn.ExecuteScalar
        conn.Close()
        If EncontraLig > 0 Then
            gConn.CommandText = "update tb_cadlig_agua set debito_automatico = @debito,banco = @banco,numero_conta=@conta,agencia_debito=@agencia_debito where cadastro = @cadastro"
            If codigo_movimento = 2 Then
                gConn.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                gConn.Parameters.Add("@debito", SqlDbType.VarChar, 3).Value = "Sim"
                gConn.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = codigo_banco
                gConn.Parameters.Add("@conta", SqlDbType.VarChar, 14).Value = conta
                gConn.Parameters.Add("@agencia_debito", SqlDbType.VarChar, 4).Value = agencia_debito
            Else
                gConn.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                gConn.Parameters.Add("@debito", SqlDbType.VarChar, 3).Value = "Não"
                gConn.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = codigo_banco
                gConn.Parameters.Add("@conta", SqlDbType.VarChar, 14).Value = conta
                gConn.Parameters.Add("@agencia_debito", SqlDbType.VarChar, 4).Value = agencia_debito
            End If
            find_lig = ""
        Else
            find_lig = "Não Encontrado"
        End If
        ' When no connection was found, CommandText is still the count query, so this call only
        ' runs the count again and changes nothing.
        If conn.State = ConnectionState.Closed Then conn.Open()
        gConn.ExecuteNonQuery()
        conn.Close()
        gConn = Nothing
        Return find_lig
    End Function
    ''' <summary>
    ''' Returns the next file sequence number for a bank: 1 when the bank has no header row,
    ''' otherwise max(sequencial)+1 (a stored 41 gives 42), and 0 on any error.
    ''' </summary>
    Public Function BuscaSequencia(banco As String)
        Try
            Dim cConn As SqlCommand = New SqlCommand(" ", conn)
            cConn.CommandText = "Select count(*) from tb_debitoautomatico_header where codigo_banco = @codigo_banco"
            cConn.Parameters.Add("@codigo_banco", SqlDbType.VarChar).Value = banco
            cConn.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim registro_busca As Integer = cConn.ExecuteScalar()
            conn.Close()
            If registro_busca > 0 Then
                Dim resultado As Integer
                cConn.CommandText = "Select max(sequencial) from tb_debitoautomatico_header where codigo_banco = @codigo_banco"
                cConn.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                resultado = cConn.ExecuteScalar + 1
                conn.Close()
                Return resultado
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Expects data_geracao as dd/mm/yyyy and reorders it to yyyymmdd. Returns the saved path, or
    ''' "Erro" on failure, on a header that is not 150 characters long, or when the dialog is
    ''' cancelled.
    ''' </summary>
    Public Function GravarArquivoOcorrencia(banco As String, data_geracao As String, nome_Arquivo As String)
        Dim sequencia As Double = 0
        Dim texto As String = ""
        Dim tipo_registro As String = "A"
        Dim tipo_envio As String = "1"
        Dim codigo_convenio As String = ""
        Dim nome_empresa As String = ""
        Dim nome_banco As String = ""
        Dim data_geracao_String As String = Mid(data_geracao, 7, 4) & Mid(data_geracao, 4, 2) & Mid(data_geracao, 1, 2)
        Dim sequencia_arquivo As String = ""
        Dim versao_layout As String = ""
        Try
            Dim nome_arquivo_data As String = Now.Year.ToString & Now.Month.ToString & Now.Day.ToString
            sequencia = BuscaSequencia(banco)
            ' A 0 from BuscaSequencia signals an error, since a successful result is always at
            ' least 1.
            If sequencia = 0 Then Return "Erro"
            Dim ds As New DataSet
            Dim daheader As New SqlDataAdapter("Select * from tb_debitoautomatico_header where codigo_banco = @codigo_banco", conn)
            daheader.SelectCommand.Parameters.Add("@codigo_banco", SqlDbType.VarChar, 3).Value = banco
            daheader.Fill(ds)
            ' Throws into the Catch, which returns "Erro", when the bank has no header row; when
            ' there are several rows, the first one is used.
            Dim row As DataRow = ds.Tables(0).Rows(0)
            codigo_convenio = row("codigo_convenio").ToString
            nome_empresa = row("nome_empresa").ToString
            nome_banco = row("nome_banco").ToString
            versao_layout = row("versao_layout").ToString
            ' PadRight and PadLeft never shorten a value, so a name or code longer than its width
            ' pushes the header past 150 characters and the file is not written.
            codigo_convenio = codigo_convenio.PadRight(20, " ")
            nome_empresa = nome_empresa.PadRight(20, " ")
            banco = banco.PadLeft(3, "0")
            nome_banco = nome_banco.PadRight(20, " ")
            sequencia_arquivo = sequencia
            ' For example, a sequence of 42 becomes "000042".
            sequencia_arquivo = sequencia_arquivo.PadLeft(6, "0")
            versao_layout = versao_layout.PadLeft(2, "0")
            Dim sequencial As String = "DÉBITO AUTOMÁTICO" & Space(52)
            ' The header widths are 1+1+20+20+3+20+8+6+2+69, where the 69 is the 17-character
            ' label plus 52 spaces, giving 150 in total.
            texto = tipo_registro & tipo_envio & codigo_convenio & nome_empresa & banco & nome_banco & data_geracao_String & sequencia_arquivo & versao_layout & sequencial
            If Len(texto) = 150 Then
                Dim save1 As New SaveFileDialog
                save1.InitialDirectory = "C:\"
                save1.FileName = banco & "_" & sequencia_arquivo & "_tipo_c.txt"
                save1.Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"
                If save1.ShowDialog() = DialogResult.OK Then
                    Using file_text As New System.IO.StreamWriter(save1.FileName)
                    file_text.WriteLine(texto)
                    Dim campo1 As String = "C"
                    ' The counter starts at 1 for the header and goes up once for each C line
                    ' actually written.
                    Dim contador As Integer = 1
                    Dim valor_total As Decimal = 0
                    Dim qt_registro As String = ""
                    Dim valor_registro As String = 0
                    Dim ds1 As New DataSet
                    Dim dah As New SqlDataAdapter("Select * from tb_debitoautomatico_ocorrencias where gerado is null order by id", conn)
                    dah.Fill(ds1)
                    For Each row1 As DataRow In ds1.Tables(0).Rows
                        texto = campo1 & row1.Item("campo2") & row1.Item("campo3") & row1.Item("campo4") & row1.Item("campo5") & row1.Item("campo6") & row1.Item("campo7") & row1.Item("campo8")
                        ' The length check only passes if the stored columns keep their padded
                        ' widths and campo8 is a single digit. A row that fails is reported and
                        ' left out of both the file and the count.
                        If Len(texto) = 150 Then
                            contador = contador + 1
                            file_text.WriteLine(texto)
                        Else
                            MsgBox("Problemas na geração do arquivo tipo E, entrar em contato com suporte técnico!")
                        End If
                    Next
                    ' Adds one more for the Z line itself, so three written details give 1+3+1 =
                    ' 5, written as "000005".
                    contador = contador + 1
                    qt_registro = contador
                    ' The total is turned into text with commas removed and zero-padded to 17
                    ' characters; a total of 0 becomes 17 zeros.
                    valor_registro = Replace(Trim(valor_total), ",", "")
                    qt_registro = qt_registro.PadLeft(6, "0")
                    valor_registro = valor_registro.PadLeft(17, "0")
                    ' The trailer widths are 1+6+17+126 = 150.
                    texto = "Z" & qt_registro & valor_registro & Space(126)
                    If Len(texto) = 150 Then
                        file_text.WriteLine(texto)
                    Else
                        MsgBox("Problemas na geração do arquivo tipo Z, entrar em contato com suporte técnico!")
                    End If
                    End Using
                    ' Neither the sequence number nor the gerado flag is stored here, so running
                    ' this again before they are updated gives the same number and the same
                    ' occurrences.
                    Return save1.FileName
                End If
                Return "Erro"
            Else
                Return "Erro"
            End If
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' BuscaSequencia reads max(sequencial) per bank, so storing the number that was used here is
    ''' what makes its next call return one more. The value is embedded in the SQL text, while the
    ''' agreement code and bank are passed as parameters.
    ''' </summary>
    Public Sub atualiza_sequencia(convenio As String, banco As String, sequencia As Double)
        Dim gConn As SqlCommand = New SqlCommand(" ", conn)
        gConn.CommandText = "update tb_debitoautomatico_header set sequencial = " & sequencia & " where codigo_convenio = @codigo_convenio and codigo_banco = @codigo_banco "
        gConn.Parameters.Add("@codigo_convenio", SqlDbType.VarChar).Value = convenio
        gConn.Parameters.Add("@codigo_banco", SqlDbType.VarChar).Value = banco
        gConn.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        gConn.ExecuteNonQuery()
        conn.Close()
    End Sub
End Class
