''' <summary>
''' Builds automatic-debit batches for a bank and writes them out as a fixed-width text file of
''' 150-character lines, working through the form FrmDebitoAutomatico and the shared connection
''' conn. GerarRegistro selects a system's unpaid bills for one year and month and copies each one
''' into tb_debito_automatico through GravaDebitoAutomatico, tagged with a batch number. It then
''' stores that number in the bank's row of tb_debitoautomatico_header, which is where
''' BuscaSequencia reads the last batch number. GravarRegistroDebito later reads the header row and
''' the batch's rows and writes one A header line, one E line per row and one Z trailer line. Every
''' database method opens conn only if it is closed and closes it again after its command.
''' </summary>
Public Class dbDebitoAutomatico

    ''' <summary>
    ''' Puts the form back to its starting state: today's date, no bank chosen, system code 1 and
    ''' empty year, month and batch boxes.
    ''' </summary>
    Sub Limpar()
        FrmDebitoAutomatico.TxtData_Geracao.Value = Now()
        FrmDebitoAutomatico.CmbNome_Banco.SelectedValue = -1
        FrmDebitoAutomatico.CmbSistema.SelectedValue = 1
        FrmDebitoAutomatico.TxtExercicio.Text = ""
        FrmDebitoAutomatico.TxtMes.Text = ""
        FrmDebitoAutomatico.TxtSequencia.Text = ""

    End Sub

    Sub AlimentaBanco()
        Try
            ' Each item shows the bank code, agency and description, and its value is the bank
            ' code used as @banco by the other methods.
            Dim da As New SqlClient.SqlDataAdapter("select banco,banco + ' - ag: ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmDebitoAutomatico.cmbNome_Banco.DataSource = ds.Tables(0).DefaultView
            FrmDebitoAutomatico.CmbNome_Banco.DisplayMember = "nomeadd"
            FrmDebitoAutomatico.CmbNome_Banco.ValueMember = "banco"
        Catch ex As Exception
            ' A failed load is reported and the combo keeps whatever it held before.
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try

    End Sub

    Sub AlimentaSistema()
        Try
            ' The code is cast to text so it can be joined to the description; the display reads
            ' "code - description" and the value stays the numeric code.
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmDebitoAutomatico.cmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmDebitoAutomatico.CmbSistema.DisplayMember = "coluna12"
            FrmDebitoAutomatico.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records one system's unpaid bills for the given month and bank under batch sequencia. It
    ''' returns "" when all rows are recorded, a message when nothing matches, or "Erro".
    ''' </summary>
    Function GerarRegistro(ByVal Sistema As Integer, ByVal banco As String, ByVal ano As Integer, ByVal mes As Integer, ByVal sequencia As Integer)
        Try
            Dim Retorno As String
            Retorno = ""
            Dim ds As New DataSet
            ' Only unpaid bills (pagamento is null) with cddivida 0, cdsubdivida 0 and parcela 1
            ' are picked, and only for connections flagged 'Sim' for automatic debit with the
            ' chosen bank.
            Dim da As New SqlClient.SqlDataAdapter("Select tb_cadastro_financeiro.*,tb_cadlig_agua.* from tb_cadastro_financeiro inner join tb_cadlig_agua on tb_cadastro_financeiro.seqsistema = tb_cadlig_agua.cadastro where tb_cadastro_financeiro.Sistema = @sistema and tb_cadastro_financeiro.Ano = @ano and tb_cadastro_financeiro.mes = @mes and tb_cadlig_agua.debito_automatico = 'Sim' and tb_cadlig_agua.banco = @banco and tb_cadastro_financeiro.cddivida = @cddivida and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida and tb_cadastro_financeiro.parcela=@parcela and tb_cadastro_financeiro.pagamento is null ", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = Sistema
            da.SelectCommand.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = 0
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = 0
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = 1
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows

                    ' A count above zero means this register already has rows in
                    ' tb_debito_automatico for the same system, year and month, so the user must
                    ' confirm before another copy is written. The default button is No.
                    If BuscaRegistro(Sistema, ano, mes, dr("cadastro")) > 0 Then
                        If MsgBox("Cadastro: " & dr("cadastro") & " foi gerado recentemente para o exercicio\mês digitado, Gerar Novamente?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then


                            ' A register with no debit agency or no account number is reported and
                            ' skipped. The others in the batch are still written.
                            If Not IsDBNull(dr("agencia_debito")) And Not IsDBNull(dr("numero_conta")) Then
                                ' Retorno becomes "Erro" once any recorded row fails and keeps
                                ' that value for the rest of the loop.
                                If GravaDebitoAutomatico(Sistema, ano, mes, dr("cadastro"), dr("agencia_debito"), dr("numero_conta"), dr("vencimento"), dr("valor"), dr("banco"), sequencia) = "Erro" Then Retorno = "Erro"
                            Else
                                MsgBox("Cadastro: " & dr("cadastro") & " não foi incluido na geração do débito automatico, conta ou agência inválida!")
                            End If
                        End If
                    Else
                        If Not IsDBNull(dr("agencia_debito")) And Not IsDBNull(dr("numero_conta")) Then
                            If GravaDebitoAutomatico(Sistema, ano, mes, dr("cadastro"), dr("agencia_debito"), dr("numero_conta"), dr("vencimento"), dr("valor"), dr("banco"), sequencia) = "Erro" Then Retorno = "Erro"
                        Else
                            MsgBox("Cadastro: " & dr("cadastro") & " não foi incluido na geração do débito automatico, conta ou agência inválida!")

                        End If
                    End If

                Next
                ' Runs only when the query returned rows, even if every row was skipped or failed.
                ' The next call to BuscaSequencia for this bank then returns sequencia + 1.
                atualiza_sequencia(banco, sequencia)
            Else
                Retorno = "Nenhum Registro Encontrado para Geração!"
            End If
    
            Return Retorno

        Catch ERR As Exception
            ' Any exception, such as a failed query or connection, ends the run with "Erro". If it
            ' happens inside the loop, rows already written stay in the table and the header
            ' sequence is not updated.
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns how many rows tb_debito_automatico already holds for the system, year, month and
    ''' register. GerarRegistro treats any value above zero as a duplicate. Exceptions are not
    ''' caught here, so they reach GerarRegistro's handler.
    ''' </summary>
    Function BuscaRegistro(ByVal sistema As Integer, ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim Registros As Integer
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_debito_automatico where sistema = @sistema and exercicio = @exercicio and mes = @mes and cadastro = @cadastro"
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@cadastro", SqlDbType.Float).Value = cadastro
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Registros = cmd.ExecuteScalar
        conn.Close()
        Return Registros

    End Function

    ''' <summary>
    ''' Adds one detail row to tb_debito_automatico and returns "" on success or "Erro" on any
    ''' exception. GravarRegistroDebito later reads these rows back to build the E lines.
    ''' </summary>
    Function GravaDebitoAutomatico(ByVal sistema As Integer, ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal agencia As String, ByVal cliente_banco As String, ByVal vencimento As String, ByVal valor As Decimal, ByVal cod_banco As String, ByVal sequencia As Integer)

        Try

            Dim venc As String
            Dim cmd As New SqlClient.SqlCommand("", conn)
            ' Rearranges characters 7 to 10, 4 to 5 and 1 to 2, so a "dd/mm/yyyy" text becomes the
            ' eight-character "yyyymmdd" that the detail line expects.
            venc = Mid(vencimento, 7, 4) & Mid(vencimento, 4, 2) & Mid(vencimento, 1, 2)
            ' The INSERT names no columns, so the parameters must follow the table's column order
            ' exactly.
            cmd.CommandText = "INSERT INTO tb_debito_automatico values(@sistema,@exercicio,@mes,@cadastro,@registro,@agencia,@cliente_banco,@vencimento,@valor,@moeda,@uso_empresa,@cod_movimento,@cod_banco,@usuario,@data_geracao,@sequencia)"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@registro", SqlDbType.VarChar, 1).Value = "E"
            cmd.Parameters.Add("@agencia", SqlDbType.VarChar, 4).Value = agencia
            cmd.Parameters.Add("@cliente_banco", SqlDbType.VarChar, 14).Value = cliente_banco
            cmd.Parameters.Add("@vencimento", SqlDbType.VarChar, 8).Value = venc
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@moeda", SqlDbType.VarChar, 2).Value = "03"
            ' This becomes the company-use field of the detail line. For example, system 2,
            ' register 1500, year 2023 and month 7 give "2-1500-2023-7".
            cmd.Parameters.Add("@uso_empresa", SqlDbType.VarChar, 60).Value = sistema & "-" & cadastro & "-" & exercicio & "-" & mes
            cmd.Parameters.Add("@cod_movimento", SqlDbType.Int).Value = 0
            cmd.Parameters.Add("@cod_banco", SqlDbType.VarChar, 3).Value = cod_banco
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now()
            cmd.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
            Return ""

        Catch ERR As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Returns the next batch number for a bank, which is the highest sequencial in its header rows
    ''' plus 1. It returns 1 when the bank has no header row or when any step throws. A Nothing bank
    ''' is sent as "".
    ''' </summary>
    Function BuscaSequencia(ByVal banco As String)

        Try

            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_debitoautomatico_header where codigo_banco = @banco"
            cmd.Parameters.Add("@banco", SqlDbType.VarChar).Value = If(banco, "")
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim Registro As Integer
            Registro = cmd.ExecuteScalar
            conn.Close()

            If Registro > 0 Then


                ' The same command and its @banco parameter are reused, so only the text changes
                ' between the two queries.
                cmd.CommandText = "Select max(sequencial) from tb_debitoautomatico_header where codigo_banco = @banco"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim sequencia As Integer
                sequencia = cmd.ExecuteScalar + 1
                conn.Close()
                Return sequencia
            Else
                Return 1
            End If

        Catch ex As Exception
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Fills the grid with one summary line per batch, showing how many rows each batch holds.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView)
        Try

            Dim sql As String
            Dim da As SqlClient.SqlDataAdapter
            Dim ds As New DataSet

            ' Produces one grid line per batch, year, month and bank, dated by its earliest
            ' generation timestamp. Registros is the number of rows in each group.
            sql = "select sequencia as Sequencia,exercicio as Ano,mes as Mês,cod_banco as Banco,min(data_geracao) as Data,count(sequencia) as Registros from tb_debito_automatico GROUP BY Sequencia,exercicio,mes,cod_banco order by sequencia"
            Dim cmdscope As New SqlClient.SqlCommand(sql, conn)

            ' Errors while filling are shown in a message box. The grid is still bound afterwards,
            ' and the outer handler silently drops any failure from binding or sizing the columns.
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                da = New SqlClient.SqlDataAdapter(cmdscope)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmdscope.Dispose()

            End Try

            grid.DataSource = ds
            ' The grid binds to the first table by its name. The widths below size the batch,
            ' year, month and bank columns.
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 70
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 30
            grid.Columns(3).Width = 50


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Counts the rows stored under one batch number for one bank, sending a Nothing bank as "".
    ''' Exceptions reach the caller.
    ''' </summary>
    Function ContarDebitoAutomatico(ByVal sequencia As Integer, ByVal banco As String)

        Dim Registros As Integer
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_debito_automatico where sequencia = @sequencia and cod_banco = @banco"
        cmd.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
        cmd.Parameters.Add("@banco", SqlDbType.VarChar).Value = If(banco, "")
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Registros = cmd.ExecuteScalar
        conn.Close()

        Return Registros

    End Function


    ''' <summary>
    ''' Writes the batch as a text file and returns the chosen path, or "Erro" if the header row is
    ''' missing, the header line is not 150 characters, the save dialog is cancelled or anything
    ''' throws. mes narrows the detail rows to one month.
    ''' </summary>
    Function GravarRegistroDebito(ByVal sequencia As Integer, ByVal banco As String, ByVal data_geracao As String, ByVal mes As Integer)
        Dim codificacao As String
        Dim Retorno As String
        Retorno = ""
        Dim tipo_registro As String
        tipo_registro = "A"

        Dim Inicio_Arquivo As String
        Inicio_Arquivo = "1"
        Dim codigo_convenio As String
        codigo_convenio = ""
        Dim nome_empresa As String
        nome_empresa = ""
        Dim nome_banco As String
        nome_banco = ""
        Dim Gerado As String


        ' Takes the same character positions as in GravaDebitoAutomatico, turning a "dd/mm/yyyy"
        ' text into "yyyymmdd".
        Gerado = Mid(data_geracao, 7, 4) & Mid(data_geracao, 4, 2) & Mid(data_geracao, 1, 2)

        Dim versao As String
        versao = ""

        Dim Sequencia_Arquivo As String


        Try

            Dim dshead As New DataSet
            Dim dahead As New SqlClient.SqlDataAdapter("Select * from tb_debitoautomatico_header where codigo_banco = @codigo_banco", conn)
            dahead.SelectCommand.Parameters.Add("@codigo_banco", SqlDbType.VarChar, 3).Value = banco
            dahead.Fill(dshead)

            If dshead.Tables(0).Rows.Count > 0 Then
                Dim drhead As DataRow
                drhead = dshead.Tables(0).Rows(0)
                codigo_convenio = drhead.Item("codigo_convenio").ToString
                nome_empresa = drhead.Item("nome_empresa").ToString
                nome_banco = drhead.Item("nome_banco").ToString
                versao = drhead.Item("versao_layout").ToString

                ' PadRight and PadLeft only lengthen text. A longer value is not cut, so it makes
                ' the line longer than 150 and the header check fails.
                codigo_convenio = codigo_convenio.PadRight(20, " ")
                nome_empresa = nome_empresa.PadRight(20, " ")
                banco = banco.PadLeft(3, "0")
                nome_banco = nome_banco.PadRight(20, " ")
                ' The integer becomes text here so that it can be padded to six digits; batch 12
                ' becomes "000012".
                Sequencia_Arquivo = sequencia
                Sequencia_Arquivo = Sequencia_Arquivo.PadLeft(6, "0")
                versao = versao.PadLeft(2, "0")

                Dim complemento_header As String = "DEBITO AUTOMATICO" & Space(52)


                ' Field widths are 1 + 1 + 20 + 20 + 3 + 20 + 8 + 6 + 2 + 69 = 150. "DEBITO
                ' AUTOMATICO" is 17 characters, plus 52 spaces, which gives the last 69.
                codificacao = tipo_registro & Inicio_Arquivo & codigo_convenio & nome_empresa & banco & nome_banco & Gerado & Sequencia_Arquivo & versao & complemento_header
                ' Any other length means some field had the wrong width, and no file is written.
                If Len(codificacao) = 150 Then

                    Dim sd As New SaveFileDialog
                    sd.InitialDirectory = "C:\"
                    sd.FileName = banco & "_" & Sequencia_Arquivo & "e.txt"
                    sd.Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"
                    If (sd.ShowDialog = Windows.Forms.DialogResult.OK) Then
                        ' The file is opened before the details are read, so if anything later
                        ' throws, the writer is left open and the function returns "Erro".
                        Dim writer As System.IO.StreamWriter = New System.IO.StreamWriter(sd.FileName)
                        writer.WriteLine(codificacao)
                        'variaveis tipo detalhe

                        Dim T_REGISTRO_DETALHE As String
                        T_REGISTRO_DETALHE = "E"
                        Dim T_CODIGO_CLIENTE As String
                        T_CODIGO_CLIENTE = ""
                        Dim T_AGENCIA_DEBITO As String
                        T_AGENCIA_DEBITO = ""
                        Dim T_CLIENTE_NO_BANCO As String
                        T_CLIENTE_NO_BANCO = ""
                        Dim T_VENCIMENTO As String
                        T_VENCIMENTO = ""
                        Dim T_VALOR As String
                        T_VALOR = ""
                        Dim T_COD_MOEDA As String
                        T_COD_MOEDA = "03"
                        Dim T_USO_EMPRESA As String
                        T_USO_EMPRESA = ""
                        Dim T_COD_MOVIMENTO As String
                        T_COD_MOVIMENTO = ""
                        Dim T_COMPLEMENTO As String
                        T_COMPLEMENTO = Space(20)
                        Dim T_ISENTO As Integer
                        T_ISENTO = 0
                        Dim T_QTDE_REGISTRO As Integer
                        ' The count starts at 1 to include the header line. Each written E line
                        ' adds 1, and the trailer adds 1 more after the loop.
                        T_QTDE_REGISTRO = 1
                        Dim T_TOTAL As Decimal
                        T_TOTAL = 0
                        Dim T_ZEROS As String
                        T_ZEROS = ""
                        Dim T_QTDE_REGISTROS As String
                        T_QTDE_REGISTROS = 0


                        Dim ds As New DataSet
                        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_debito_automatico where sequencia = @sequencia and cod_banco=@banco and mes=@mes", conn)
                        da.SelectCommand.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
                        da.SelectCommand.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
                        da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                        da.Fill(ds)


                        For Each dr As DataRow In ds.Tables(0).Rows
                            T_CODIGO_CLIENTE = dr("cadastro")

                            ' For this company code, the register is zero-padded to 7 digits
                            ' instead of 10. Both forms are then right-padded to 25.
                            If WkCodFirma = 22 Then
                                T_CODIGO_CLIENTE = T_CODIGO_CLIENTE.PadLeft(7, "0")
                            Else
                                T_CODIGO_CLIENTE = T_CODIGO_CLIENTE.PadLeft(10, "0")
                            End If

                            T_AGENCIA_DEBITO = dr("agencia")
                            T_CLIENTE_NO_BANCO = dr("cliente_banco")
                            T_VENCIMENTO = dr("vencimento")
                            ' The decimal is turned into text and its commas are removed, so with
                            ' a culture that writes 123.45 as "123,45" the field becomes "12345",
                            ' which is then padded to "000000000012345".
                            T_VALOR = Replace(Trim(dr("valor")), ",", "")
                            T_USO_EMPRESA = dr("uso_empresa")

                            T_CODIGO_CLIENTE = T_CODIGO_CLIENTE.PadRight(25, " ")
                            T_AGENCIA_DEBITO = T_AGENCIA_DEBITO.PadRight(4, " ")
                            T_CLIENTE_NO_BANCO = T_CLIENTE_NO_BANCO.PadRight(14, " ")
                            T_VALOR = T_VALOR.PadLeft(15, "0")
                            T_USO_EMPRESA = T_USO_EMPRESA.PadRight(60, " ")
                            ' Widths are 1 + 25 + 4 + 14 + 8 + 15 + 2 + 60 + 20 + 1 = 150. The
                            ' final character is the integer T_ISENTO, which is always 0.
                            codificacao = T_REGISTRO_DETALHE & T_CODIGO_CLIENTE _
                             & T_AGENCIA_DEBITO & T_CLIENTE_NO_BANCO & T_VENCIMENTO _
                              & T_VALOR & T_COD_MOEDA & T_USO_EMPRESA & T_COMPLEMENTO _
                             & T_ISENTO
                            ' A detail line of the wrong length is reported and left out of the
                            ' file, the record count and the total.
                            If Len(codificacao) = 150 Then
                                T_QTDE_REGISTRO = T_QTDE_REGISTRO + 1
                                T_TOTAL = T_TOTAL + dr("valor")
                                writer.WriteLine(codificacao)
                            Else
                                MsgBox("Problemas na geração do arquivo tipo E, entrar em contato com suporte técnico!")
                            End If
                        Next
                        ' For example, with three written E lines the count goes 1 → 4 and then 5
                        ' here, which becomes "000005" in the trailer.
                        T_QTDE_REGISTRO = T_QTDE_REGISTRO + 1
                        T_QTDE_REGISTROS = T_QTDE_REGISTRO
                        ' The total is stripped of commas the same way as each value, then
                        ' zero-padded to 17. So "Z" + 6 + 17 + 126 spaces comes to 150.
                        T_ZEROS = Replace(Trim(T_TOTAL), ",", "")
                        T_QTDE_REGISTROS = T_QTDE_REGISTROS.PadLeft(6, "0")
                        T_ZEROS = T_ZEROS.PadLeft(17, "0")
                        codificacao = "Z" & T_QTDE_REGISTROS & T_ZEROS & Space(126)
                        If Len(codificacao) = 150 Then

                            writer.WriteLine(codificacao)

                        Else
                            ' Even if the trailer is rejected, the file is closed and its path
                            ' returned, so the file has no Z line.
                            MsgBox("Problemas na geração do arquivo tipo Z, entrar em contato com suporte técnico!")
                        End If
                        writer.Close()
                        Retorno = sd.FileName
                    Else
                        Retorno = "Erro"
                    End If

                Else
                    Retorno = "Erro"
                End If
            Else

                ' There is no header row for this bank, so no convention code or names exist to
                ' build the A line.
                MsgBox("Favor Cadastrar Dados do Convênio para o banco Selecionado!")
                Retorno = "Erro"
            End If

            Return Retorno
        Catch ERR As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Writes the batch number into the bank's header row so that BuscaSequencia builds on it.
    ''' Exceptions are not caught here, so when GerarRegistro calls it, they become its "Erro"
    ''' result.
    ''' </summary>
    Sub atualiza_sequencia(ByVal banco As String, ByVal sequencia As Double)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "update tb_debitoautomatico_header set sequencial = @sequencia where  codigo_banco = @banco "
        cmd.Parameters.Add("@sequencia", SqlDbType.Float).Value = sequencia
        cmd.Parameters.Add("@banco", SqlDbType.VarChar).Value = If(banco, "")
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

End Class
