Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Every method here works through the single shared connection CadSis.conn, opening it only when
''' it is closed and closing it after each command. The methods also read or fill controls on the
''' default instance of FrmDebitoAutomatico. GerarRegistro first records rows in
''' tb_debito_automatico under one bank sequence number, then GravarRegistroDebito reads those same
''' rows back to write the 150-character header, detail and trailer file.
''' </summary>
Public Class dbDebitoAutomatico
    ''' <summary>
    ''' Resets the form's inputs: the bank combo gets -1, so no bank is selected, and the system
    ''' combo goes back to code 1.
    ''' </summary>
    Sub Limpar()
        FrmDebitoAutomatico.TxtData_Geracao.Value = Now
        FrmDebitoAutomatico.CmbNome_Banco.SelectedValue = -1
        FrmDebitoAutomatico.CmbSistema.SelectedValue = 1
        FrmDebitoAutomatico.TxtExercicio.Text = ""
        FrmDebitoAutomatico.TxtMes.Text = ""
        FrmDebitoAutomatico.TxtSequencia.Text = ""
    End Sub

    Sub AlimentaBanco()
        ' Any failure, such as an unreachable database, is shown in a message and the combo is left
        ' unbound.
        Try
            ' The shown text joins bank code, agency and description, while the value kept is the
            ' bank code alone, which the other methods receive as a three-character string.
            Dim dbBanco As New SqlDataAdapter("select banco,banco + ' - ag: ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", CadSis.conn)
            Dim DsBanco As New DataSet
            dbBanco.Fill(DsBanco)
            FrmDebitoAutomatico.CmbNome_Banco.DataSource = DsBanco.Tables(0).DefaultView
            FrmDebitoAutomatico.CmbNome_Banco.DisplayMember = "nomeadd"
            FrmDebitoAutomatico.CmbNome_Banco.ValueMember = "banco"

        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try
    End Sub
    Sub AlimentaSistema()
        Try
            ' codigo is both the value and the prefix of the shown text, so Limpar's SelectedValue
            ' of 1 picks the row whose codigo is 1.
            Dim dbSistema As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", CadSis.conn)
            Dim dsSistema As New DataSet
            dbSistema.Fill(dsSistema)
            FrmDebitoAutomatico.CmbSistema.DataSource = dsSistema.Tables(0).DefaultView
            FrmDebitoAutomatico.CmbSistema.DisplayMember = "coluna12"
            FrmDebitoAutomatico.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Selects the unpaid first installment (parcela 1, cddivida and cdsubdivida 0, pagamento null)
    ''' of each connection enrolled with 'Sim' in automatic debit at the chosen bank. It inserts one
    ''' tb_debito_automatico row per customer, stamped with sequencia. It returns an empty string
    ''' when every insert succeeded, "Erro" when any insert or the query failed, or a notice
    ''' when nothing matched.
    ''' </summary>
    Function GerarRegistro(ByVal Sistema As Integer, ByVal banco As String, ByVal ano As Integer, ByVal mes As Integer, ByVal sequencia As Integer)
        Try
            Dim WkRetorno As String = ""
            Dim ds As New DataSet
            Dim sql As New SqlDataAdapter("Select tb_cadastro_financeiro.*,tb_cadlig_agua.* from tb_cadastro_financeiro inner join tb_cadlig_agua on tb_cadastro_financeiro.seqsistema = tb_cadlig_agua.cadastro where tb_cadastro_financeiro.Sistema = @sistema and tb_cadastro_financeiro.Ano = @ano and tb_cadastro_financeiro.mes = @mes and tb_cadlig_agua.debito_automatico = 'Sim' and tb_cadlig_agua.banco = @banco and tb_cadastro_financeiro.cddivida = @cddivida and tb_cadastro_financeiro.cdsubdivida=@cdsubdivida and tb_cadastro_financeiro.parcela=@parcela and tb_cadastro_financeiro.pagamento is null ", CadSis.conn)
            sql.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = Sistema
            sql.SelectCommand.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
            sql.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sql.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sql.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = 0
            sql.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = 0
            sql.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = 1
            ' Fill opens and closes CadSis.conn itself when it is closed, so the helpers called in
            ' the loop can open and close the same connection between rows.
            sql.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' A count above zero means this customer already has a row for the same
                    ' system, year and month. Answering Yes inserts another row and leaves the
                    ' existing one in place; No skips the customer.
                    If BuscaRegistro(Sistema, ano, mes, dr("cadastro")) > 0 Then
                        If MsgBox("Cadastro: " & dr("cadastro") & " foi gerado recentemente para o exercicio\mês digitado, Gerar Novamente?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            ' Rows without agency or account are never inserted; the user is told
                            ' and the loop goes on to the next customer.
                            If Not (IsDBNull(dr("agencia_debito"))) And Not (IsDBNull(dr("numero_conta"))) Then
                                If GravaDebitoAutomatico(Sistema, ano, mes, dr("cadastro"), dr("agencia_debito"), dr("numero_conta"), dr("vencimento"), dr("valor"), dr("banco"), sequencia) <> "" Then WkRetorno = "Erro"
                            Else
                                MsgBox("Cadastro: " & dr("cadastro") & " não foi incluido na geração do débito automatico, conta ou agência inválida!")
                            End If
                        End If
                    Else
                        If Not (IsDBNull(dr("agencia_debito"))) And Not (IsDBNull(dr("numero_conta"))) Then
                            If GravaDebitoAutomatico(Sistema, ano, mes, dr("cadastro"), dr("agencia_debito"), dr("numero_conta"), dr("vencimento"), dr("valor"), dr("banco"), sequencia) <> "" Then WkRetorno = "Erro"
                        Else
                            MsgBox("Cadastro: " & dr("cadastro") & " não foi incluido na geração do débito automatico, conta ou agência inválida!")
                        End If
                    End If
                Next
                ' Runs once after the loop, whatever each insert returned, and stores the sequence
                ' just used in the bank's header rows, so BuscaSequencia next offers this value
                ' plus one.
                atualiza_sequencia(banco, sequencia)

            Else
                WkRetorno = "Nenhum Registro Encontrado para Geração!"
            End If
            Return WkRetorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the number of rows already recorded for the customer in that system, year and month.
    ''' Errors are not caught here and surface in GerarRegistro's Catch.
    ''' </summary>
    Function BuscaRegistro(ByVal sistema As Integer, ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Dim Sql As New SqlCommand("", CadSis.conn)
        Dim count As Integer
        Sql.CommandText = "Select count(*) from tb_debito_automatico where sistema = @sistema and exercicio = @exercicio and mes = @mes and cadastro = @cadastro"
        Sql.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        Sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Sql.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        Sql.Parameters.Add("@cadastro", SqlDbType.Float).Value = cadastro
        Sql.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        count = CInt(Sql.ExecuteScalar())
        CadSis.conn.Close()
        Return count
    End Function
    ''' <summary>
    ''' Inserts one pending debit row. Values are positional, so their order must match the column
    ''' order of tb_debito_automatico. Returns an empty string on success and "Erro" on any failure.
    ''' </summary>
    Function GravaDebitoAutomatico(ByVal sistema As Integer, ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double, ByVal agencia As String, ByVal cliente_banco As String, ByVal vencimento As String, ByVal valor As Decimal, ByVal cod_banco As String, ByVal sequencia As Integer)
        Try

            Dim Sql As New SqlCommand("", CadSis.conn)
            Dim ano As String
            Dim mes_venc As String
            Dim dia As String


            ' vencimento is taken as day/month/year text with two-digit day and month. Characters
            ' 7-10, 4-5 and 1-2 are reordered into yyyymmdd, the eight characters the detail
            ' record later copies unchanged.
            ano = Mid(vencimento, 7, 4)
            mes_venc = Mid(vencimento, 4, 2)
            dia = Mid(vencimento, 1, 2)
            vencimento = ano + mes_venc + dia

            Sql.CommandText = "INSERT INTO tb_debito_automatico values(@sistema,@exercicio,@mes,@cadastro,@registro,@agencia,@cliente_banco,@vencimento,@valor,@moeda,@uso_empresa,@cod_movimento,@cod_banco,@usuario,@data_geracao,@sequencia)"
            Sql.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Sql.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Sql.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Sql.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            ' The fixed values are record type "E", currency "03" and movement code 0, the same
            ' constants GravarRegistroDebito puts in each detail record.
            Sql.Parameters.Add("@registro", SqlDbType.VarChar, 1).Value = "E"
            Sql.Parameters.Add("@agencia", SqlDbType.VarChar, 4).Value = agencia
            Sql.Parameters.Add("@cliente_banco", SqlDbType.VarChar, 14).Value = cliente_banco
            Sql.Parameters.Add("@vencimento", SqlDbType.VarChar, 8).Value = vencimento
            Sql.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            Sql.Parameters.Add("@moeda", SqlDbType.VarChar, 2).Value = "03"
            ' Joins system, customer, year and month with hyphens; for example, system 1, customer
            ' 1234 and month 3 give "1-1234-", then the year, then "-3". The file later pads this
            ' to 60 characters.
            Sql.Parameters.Add("@uso_empresa", SqlDbType.VarChar, 60).Value = CStr(sistema) + "-" + CStr(cadastro) + "-" + CStr(exercicio) + "-" + CStr(mes)
            Sql.Parameters.Add("@cod_movimento", SqlDbType.Int).Value = 0
            Sql.Parameters.Add("@cod_banco", SqlDbType.VarChar, 3).Value = cod_banco
            Sql.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            ' Each row gets the clock time of its own insert.
            Sql.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            Sql.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia


            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            Sql.ExecuteNonQuery()

            CadSis.conn.Close()

            Sql = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Proposes the next file sequence for a bank: the highest sequencial in its header rows plus
    ''' one, so 41 becomes 42. With no header row, or on any error, it returns 1.
    ''' </summary>
    Function BuscaSequencia(ByVal banco As String)
        Try
            Dim sequencia As Integer
            Dim Sql As New SqlCommand("", CadSis.conn)
            Dim cont As Integer
            Sql.CommandText = "Select count(*) from tb_debitoautomatico_header where codigo_banco = @codigo_banco"
            Sql.Parameters.Add("@codigo_banco", SqlDbType.VarChar, 3).Value = banco
            Sql.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            cont = CInt(Sql.ExecuteScalar())
            CadSis.conn.Close()
            ' The count is checked first, so a bank with no header rows yields 1 without relying
            ' on max over an empty set.
            If cont > 0 Then
                Sql.CommandText = "Select max(sequencial) from tb_debitoautomatico_header where codigo_banco = @codigo_banco"
                Sql.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                ' The scalar result is added to 1 before CInt converts it.
                sequencia = CInt(Sql.ExecuteScalar() + 1)
                CadSis.conn.Close()
                Return sequencia
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Fills the grid with one line per sequence, year, month and bank, showing the earliest
    ''' generation time, where Registros counts the rows in each group.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView)
        Try
            Dim Ds As New DataSet
            Dim selectcmd As String = "select sequencia as Sequencia,exercicio as Ano,mes as Mês,cod_banco as Banco,min(data_geracao) as Data,count(sequencia) as Registros from tb_debito_automatico GROUP BY Sequencia,exercicio,mes,cod_banco order by sequencia"
            Dim SQLcmd As SqlCommand = New SqlCommand(selectcmd, CadSis.conn)
            Try
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Dim myAdapter As SqlDataAdapter = New SqlDataAdapter(SQLcmd)
                Ds.EnforceConstraints = False
                myAdapter.Fill(Ds)

            Catch ex As OleDbException
                Throw New Exception("Erro BD : " + ex.Message())

            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Closes the shared connection and disposes the command even when the fill fails.
                CadSis.conn.Close()
                SQLcmd.Dispose()
            End Try
            ' Any failure from here on, such as no table after a failed fill, is swallowed by the
            ' outer Catch.
            grid.DataSource = Ds
            grid.DataMember = Ds.Tables(0).ToString
            ' The widths assume at least four columns, in the query's order: sequence, year, month
            ' and bank.
            grid.Columns(0).Width = 70
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 30
            grid.Columns(3).Width = 50
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns how many rows were recorded under the given sequence and bank, across all years and
    ''' months. Errors propagate to the caller.
    ''' </summary>
    Function ContarDebitoAutomatico(ByVal sequencia As Integer, ByVal banco As String)
        Dim Sql As New SqlCommand("", CadSis.conn)
        Dim count As Integer
        Sql.CommandText = "Select count(*) from tb_debito_automatico where sequencia = @sequencia and cod_banco = @cod_banco"
        Sql.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
        Sql.Parameters.Add("@cod_banco", SqlDbType.VarChar, 3).Value = banco
        Sql.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        count = CInt(Sql.ExecuteScalar())
        CadSis.conn.Close()
        Return count
    End Function
    ''' <summary>
    ''' Writes the file for one sequence and bank. It has a type A header built from the bank's
    ''' header data, one type E record per recorded row of that month, and a type Z trailer. Returns
    ''' the chosen path, or "Erro" when there is no header data, the header is not 150 characters,
    ''' the dialog is cancelled, or anything throws.
    ''' </summary>
    Function GravarRegistroDebito(ByVal sequencia As Integer, ByVal banco As String, ByVal data_geracao As String, ByVal mes As Integer)
        Dim Registro As String = ""
        Dim Identificador As String = "A"
        Dim Tipo_Benef As String = "1"
        Dim Cd_Convenio As String = ""
        Dim Nome_Empresa As String = ""
        ' data_geracao is read as day/month/year text and rearranged into yyyymmdd, as in
        ' GravaDebitoAutomatico.
        Dim Data_geracao_arquivo As String = Mid(data_geracao, 7, 4) & Mid(data_geracao, 4, 2) & Mid(data_geracao, 1, 2)
        Dim Num_Sequencial_Arquivo As String = ""
        Dim Versao_layout As String = ""
        Dim Nome_Banco_deb As String = ""
        Try


        Dim ds As New DataSet
        Dim sql As New SqlDataAdapter("Select * from tb_debitoautomatico_header where codigo_banco = @codigo_banco", CadSis.conn)
        sql.SelectCommand.Parameters.Add("@codigo_banco", SqlDbType.VarChar, 3).Value = banco
        sql.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            ' Only the first header row for the bank is used.
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            Cd_Convenio = dr("codigo_convenio").ToString
            Nome_Empresa = dr("nome_empresa").ToString
            Nome_Banco_deb = dr("nome_banco").ToString
            Versao_layout = dr("versao_layout").ToString

            ' Padding never truncates, so a convention code or name longer than 20 characters, or
            ' a version longer than 2, makes the header exceed 150. The method then returns "Erro"
            ' without opening a dialog.
            Cd_Convenio = Cd_Convenio.PadRight(20, " ")
            Nome_Empresa = Nome_Empresa.PadRight(20, " ")
            banco = banco.PadLeft(3, "0")
            Nome_Banco_deb = Nome_Banco_deb.PadRight(20, " ")
            Num_Sequencial_Arquivo = CStr(sequencia)
            Num_Sequencial_Arquivo = Num_Sequencial_Arquivo.PadLeft(6, "0")
            Versao_layout = Versao_layout.PadLeft(2, "0")

            ' The 17 letters plus 52 spaces fill the last 69 characters: 1+1+20+20+3+20+8+6+2 =
            ' 81, and 81+69 = 150.
            Dim filler1 As String = "DEBITO AUTOMATICO" & Space(52)

            Registro = Identificador + Tipo_Benef + Cd_Convenio + Nome_Empresa + banco + Nome_Banco_deb + Data_geracao_arquivo + Num_Sequencial_Arquivo + Versao_layout + filler1
            If Len(Registro) = 150 Then
                Dim dlg As SaveFileDialog = New SaveFileDialog
                dlg.InitialDirectory = ("C:\")
                ' The default name is the padded bank code, an underscore, the six-digit sequence
                ' and "e.txt"; bank 1 with sequence 42 gives 001_000042e.txt.
                dlg.FileName = banco & "_" & Num_Sequencial_Arquivo & "e.txt"
                dlg.Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"
                ' If the dialog is cancelled, nothing is written and "Erro" is returned below.
                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim arquivo As New StreamWriter(dlg.FileName)
                    arquivo.WriteLine(Registro)

                    Dim Identificador_E As String = "E"
                    Dim Cliente_Codigo As String = ""
                    Dim Cliente_Agencia As String = ""
                    Dim Cliente_banco As String = ""
                    Dim Data_vencimento As String = ""
                    Dim valor As String = ""
                    Dim Cd_moeda As String = "03"
                    Dim Uso_Empresa As String = ""
                    Dim Brancos As String = Space(20)
                    Dim Codigo_movimento As Integer = 0
                    ' Contador counts lines written, starting at 1 for the header.
                    Dim Contador As Integer = 1
                    ' Nothing for a Decimal is zero, so the running total starts at 0.
                    Dim valor_acumulado As Decimal = Nothing
                    Dim Seq_tipo_Z As String = ""
                    Dim Valor_Acumulado_Z As String = CStr(0)

                    Dim ds_body As New DataSet
                    ' The banco used here has already been zero-padded to three characters. Rows
                    ' are filtered by sequence, bank and month, but not by year.
                    Dim sql_body As New SqlDataAdapter("Select * from tb_debito_automatico where sequencia = @sequencia and cod_banco=@banco and mes=@mes", CadSis.conn)
                    sql_body.SelectCommand.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
                    sql_body.SelectCommand.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
                    sql_body.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    sql_body.Fill(ds_body)

                    For Each dr_body As DataRow In ds_body.Tables(0).Rows

                        Cliente_Codigo = dr_body("cadastro")
                        ' The customer code is zero-padded to 7 digits when CadSis.WkCodFirma is
                        ' 22 and to 10 otherwise, then space-padded to 25 below; 1234 becomes
                        ' "0001234" plus 18 spaces.
                        If CadSis.WkCodFirma = 22 Then
                            Cliente_Codigo = Cliente_Codigo.PadLeft(7, "0")
                        Else
                            Cliente_Codigo = Cliente_Codigo.PadLeft(10, "0")
                        End If

                        Cliente_Agencia = dr_body("agencia")
                        Cliente_banco = dr_body("cliente_banco")
                        Data_vencimento = dr_body("vencimento")
                        ' The value becomes text in the current culture and the comma is removed.
                        ' Under a comma-decimal culture, 123,45 becomes 12345, then
                        ' 000000000012345 after padding to 15.
                        valor = Replace(Trim(dr_body("valor")), ",", "")
                        Uso_Empresa = dr_body("uso_empresa")
                        Cliente_Codigo = Cliente_Codigo.PadRight(25, " ")
                        Cliente_Agencia = Cliente_Agencia.PadRight(4, " ")
                        Cliente_banco = Cliente_banco.PadRight(14, " ")
                        valor = valor.PadLeft(15, "0")
                        Uso_Empresa = Uso_Empresa.PadRight(60, " ")

                        ' The field widths are 1+25+4+14+8+15+2+60+20 = 149, and the single digit
                        ' of Codigo_movimento makes 150. A field longer than its width, or a
                        ' vencimento that is not 8 characters, breaks the total, and the record is
                        ' skipped with a message.
                        Registro = Identificador_E + Cliente_Codigo + Cliente_Agencia + Cliente_banco + Data_vencimento + valor + Cd_moeda + Uso_Empresa + Brancos & Codigo_movimento
                        If Len(Registro) = 150 Then

                            Contador = Contador + 1
                            ' Only records actually written count in the trailer total.
                            valor_acumulado = valor_acumulado + dr_body("valor")
                            arquivo.WriteLine(Registro)

                        Else
                            MsgBox("Problemas na geração do arquivo tipo E, entrar em contato com suporte técnico!")
                        End If

                    Next
                    'grava linha tipo Z
                    Contador = Contador + 1
                    ' The trailer counts every line including itself (header, written details and
                    ' trailer), so three details give 000005.
                    Seq_tipo_Z = CStr(Contador)
                    ' The total is rendered like each value, without the comma, and zero-padded to
                    ' 17. With no detail rows it is 17 zeros.
                    Valor_Acumulado_Z = Replace(Trim(CStr(valor_acumulado)), ",", "")

                    Seq_tipo_Z = Seq_tipo_Z.PadLeft(6, "0")
                    Valor_Acumulado_Z = Valor_Acumulado_Z.PadLeft(17, "0")



                    ' The trailer is 1 + 6 + 17 + 126 spaces = 150 characters.
                    Registro = "Z" + Seq_tipo_Z + Valor_Acumulado_Z + Space(126)
                    If Len(Registro) = 150 Then
                        arquivo.WriteLine(Registro)
                    Else
                        MsgBox("Problemas na geração do arquivo tipo Z, entrar em contato com suporte técnico!")
                    End If

                    arquivo.Close()
                    Return dlg.FileName
                End If
                Return "Erro"

            Else
                Return "Erro"
            End If
        Else
            MsgBox("Favor Cadastrar Dados do Convênio para o banco Selecionado!")
            Return "Erro"
        End If
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Writes the sequence into every header row of the bank, the column BuscaSequencia takes the
    ''' maximum of. Errors are not caught here and reach GerarRegistro's Catch.
    ''' </summary>
    Sub atualiza_sequencia(ByVal banco As String, ByVal sequencia As Double)
        Dim Sql As New SqlCommand("", CadSis.conn)
        Sql.CommandText = "update tb_debitoautomatico_header set sequencial = @sequencial where  codigo_banco = @codigo_banco "
        Sql.Parameters.Add("@sequencial", SqlDbType.Float).Value = sequencia
        Sql.Parameters.Add("@codigo_banco", SqlDbType.VarChar, 3).Value = banco
        Sql.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If

        Sql.ExecuteNonQuery()

        CadSis.conn.Close()
    End Sub


End Class
