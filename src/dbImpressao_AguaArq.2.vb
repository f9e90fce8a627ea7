' Builds and exports water billing print batches. A batch is a header row in tb_agua_impressao_arq
' plus one detail row per billed connection in tb_agua_impressao_arq_detalhe, and it is later
' written out as a fixed-width text file. GerarArquivo writes the header through
' GravarImpressaoArq, then the details through GravarDetalhes, and calls ApagarLote when the
' details fail; BuscaLote proposes the batch number. GerarDisco reads a batch's details in
' sequence order and assembles one padded line per detail, pulling taxpayer, connection, reading,
' analysis and charge data through the lookup methods below. The database methods use the shared
' connection conn, open only around each command, and several read or write the controls of
' FrmImpressao_AguaArq directly.
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO

''' <summary>
''' Besides the three reading fields the class keeps no state: everything else arrives as arguments
''' or is read again from FrmImpressao_AguaArq and the database on each call.
''' </summary>
Public Class dbImpressao_AguaArq
    ''' <summary>
    ''' These are set only by LeituraAtual and read by GerarDisco right after calling it for each
    ''' connection. LeituraAtual clears them first and assigns them only when it finds a reading
    ''' row, so otherwise they are empty.
    ''' </summary>
    Dim wDataLeitura As String = ""
    Dim wLeitura As String = ""
    Dim wConsumo As String = ""

    ''' <summary>
    ''' Loads the header of batch numero_guia into the form. Limpar runs first, so if the lookup
    ''' fails the form is left cleared rather than still showing the previous batch. There is no
    ''' Try: a batch number without a header row makes Rows(0) throw to the caller.
    ''' </summary>
    Public Sub Carregar(ByVal numero_guia As Integer)
        Limpar()
        Dim tabela As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_agua_impressao_arq where lote = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia
        da.Fill(tabela)
        Dim tb As DataRow = tabela.Tables(0).Rows(0)
        FrmImpressao_AguaArq.TxtLote.Text = tb.Item("lote").ToString
        FrmImpressao_AguaArq.TxtExercicio.Text = tb.Item("ano_referente").ToString
        FrmImpressao_AguaArq.TxtMes.Text = tb.Item("mes_referente").ToString
        ' SelectedValue is matched against the id column that AlimentaTipoArrecadacao binds as
        ' ValueMember, so the combo must already be bound for the batch's collection type to be
        ' selected.
        FrmImpressao_AguaArq.CmbArrecadacao.SelectedValue = tb.Item("tipo_arrecadacao").ToString
        FrmImpressao_AguaArq.TxtMensagem1.Text = tb.Item("mensagem1").ToString
        FrmImpressao_AguaArq.TxtMensagem2.Text = tb.Item("mensagem2").ToString
        FrmImpressao_AguaArq.TxtMensagem3.Text = tb.Item("mensagem3").ToString
        FrmImpressao_AguaArq.TxtMensagem4.Text = tb.Item("mensagem4").ToString
    End Sub

    ''' <summary>
    ''' Binds grid to the batches generated between two dates given as dd/mm/yyyy text, oldest
    ''' first. Failures outside the inner handler end in the outer empty Catch, which leaves the
    ''' grid as far as the method got.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String)
        Try
            Dim tabela As New DataSet
            Dim sql As String
            sql = "SELECT * FROM tb_agua_impressao_arq where CONVERT(CHAR(10),data_geracao,23) BETWEEN @datainicial and @datafinal " & _
                " order by data_geracao"
            Dim comando As New SqlCommand(sql, conn)
            ' Mid takes characters 7-10, 4-5 and 1-2, turning dd/mm/yyyy into yyyy-mm-dd. CONVERT
            ' style 23 gives data_geracao the same yyyy-mm-dd shape in the query, so BETWEEN
            ' compares two fixed-width texts in date order and both end days are included.
            comando.Parameters.Add("@datainicial", SqlDbType.VarChar, 10).Value = Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2)
            comando.Parameters.Add("@datafinal", SqlDbType.VarChar, 10).Value = Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da As New SqlDataAdapter(comando)
                tabela.EnforceConstraints = False
                da.Fill(tabela)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch x As Exception
                ' Errors other than OleDbException are only shown in a message box; execution then
                ' goes on to the binding below with whatever the DataSet holds.
                MsgBox(x.Message)
            Finally
                conn.Close()
                comando.Dispose()
            End Try
            ' If Fill never ran, the DataSet has no table, so Tables(0) on the next line throws
            ' and the outer Catch ends the method silently, with the grid bound to the empty
            ' DataSet.
            grid.DataSource = tabela
            grid.DataMember = tabela.Tables(0).ToString
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Catch ex As System.Exception

        End Try
    End Sub


    ''' <summary>
    ''' Binds CmbArrecadacao to every collection type joined to its bank, ordered by bank
    ''' description. Each item shows "bank code - bank description - type" and keeps the type id as
    ''' its value, the id that Carregar selects and that GravarDetalhes looks up as
    ''' tipo_arrecadacao. Errors are swallowed and leave the combo unbound.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            Dim da As New SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id order by tb_cadbanc.descricao", conn)
            Dim tabela As New DataSet

            da.Fill(tabela)

            FrmImpressao_AguaArq.CmbArrecadacao.DataSource = tabela.Tables(0).DefaultView
            FrmImpressao_AguaArq.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmImpressao_AguaArq.CmbArrecadacao.ValueMember = "id"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets the header controls. Carregar calls it before loading, so values from a batch shown
    ''' earlier do not remain when a new one is loaded.
    ''' </summary>
    Public Sub Limpar()
        FrmImpressao_AguaArq.TxtExercicio.Text = ""
        FrmImpressao_AguaArq.TxtMes.Text = ""
        FrmImpressao_AguaArq.TxtLote.Text = ""
        FrmImpressao_AguaArq.CmbArrecadacao.SelectedValue = -1
        FrmImpressao_AguaArq.TxtMensagem1.Text = ""
        FrmImpressao_AguaArq.TxtMensagem2.Text = ""
        FrmImpressao_AguaArq.TxtMensagem3.Text = ""
        FrmImpressao_AguaArq.TxtMensagem4.Text = ""
    End Sub

    ''' <summary>
    ''' Proposes the next batch number as the highest existing lote plus one; with lotes 1 to 7
    ''' stored it returns 8. It returns an untyped Object holding an Integer, and gives 1 both for
    ''' an empty table and for any error.
    ''' </summary>
    Public Function BuscaLote()
        Try
            Dim quantd As Integer
            Dim cmd As New Data.SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_agua_impressao_arq"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            quantd = cmd.ExecuteScalar
            conn.Close()
            ' An empty table takes the Else branch and returns 1 without running max(lote), which
            ' would give NULL for an empty table.
            If quantd > 0 Then
                Dim ultimaguia As Integer
                cmd.CommandText = "Select max(lote) from tb_agua_impressao_arq"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ultimaguia = cmd.ExecuteScalar + 1
                conn.Close()
                Return ultimaguia
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Creates a batch: the header row first, then one detail row with payment data for each
    ''' connection billed in exercicio/mes. Returns an empty string on success and "Erro" otherwise.
    ''' The two steps run without a transaction; when the details fail, the header and the details
    ''' already written for lote are deleted again.
    ''' </summary>
    Public Function GerarArquivo(ByVal exercicio As Integer, ByVal mes As Integer, ByVal ordem As String, _
                                 ByVal lote As Integer, ByVal tipo_arrecadacao As Integer, ByVal mens1 As String, _
                                 ByVal mens2 As String, ByVal mens3 As String, ByVal mens4 As String)
        Try
            Dim res As String = ""
            res = GravarImpressaoArq(lote, exercicio, mes, mens1, mens2, mens3, mens4, tipo_arrecadacao)
            If res = "" Then
                res = GravarDetalhes(exercicio, mes, lote, tipo_arrecadacao)
                If res <> "" Then
                    ' Deleting by lote removes the header and whatever details were written before
                    ' the failure, leaving no partial batch behind.
                    ApagarLote(lote)
                End If
            Else
                ' A header failure means the single insert did not run, so nothing for lote exists
                ' and no cleanup is needed; res already holds "Erro" and is returned.
                MsgBox("Erro na Gravação Header!")
            End If
            Return res
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    Private Sub ApagarLote(ByVal lote As Integer)
        Try
            Dim cmd As New Data.SqlClient.SqlCommand("DELETE FROM tb_agua_impressao_arq_detalhe WHERE lote = @lote; DELETE FROM tb_agua_impressao_arq WHERE lote = @lote", conn)
            cmd.Parameters.Add("@lote", SqlDbType.Int).Value = lote
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the collection type once, then walks the month's billing rows and, for each one,
    ''' picks a payment-code generator by bank and modality. The generator's outputs, together with
    ''' the row's own columns, go to GravarImpressaoArqDet as one detail.
    ''' </summary>
    Public Function GravarDetalhes(ByVal ano As Integer, ByVal mes As Integer, ByVal lote As Integer, ByVal tipo_arrecadacao As Integer)
        Try

            Dim objBarraBBSemRegistro As New dbBarraBBSemRegistro
            Dim dbBarraCaixaFederalSR As New dbBarraCaixaFederalSR
            Dim dbBarra033SemRegistro As New dbBarra033SemRegistro
            Dim dbBarra237SemRegistro As New dbBarra237SemRegistro
            Dim dbArrecadacao As New dbArrecadacao
            Dim dbBarra033_240 As New dbBarra033_240

            Dim lista As New ArrayList
            Dim banco As String = ""
            Dim modalidade As String = ""
            Dim convenio_cedente As String = ""
            Dim carteira As String = ""
            Dim agencia As String = ""
            Dim conta As String = ""
            Dim agencia_convenio As String = ""
            Dim nosso_numero As String = ""
            Dim linha_digitavel As String = ""
            Dim codigo_barra As String = ""
            Dim detalhe As String = ""
            ' Sequence number of the next detail. It starts at 1 and rises by one per billing row,
            ' so details are numbered in delivery order; GerarDisco reads them back ordered by
            ' this number.
            Dim contdor As Double = 1
            Dim valor As Decimal
            Dim recebe_aposvencto As String = ""
            Dim segmento As String = ""

            Dim tabela1 As New DataSet
            ' Exactly one row is expected. An unknown tipo_arrecadacao leaves the table empty,
            ' Rows(0) throws and the method returns "Erro" before writing any detail.
            Dim da1 As New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & tipo_arrecadacao & "", conn)
            da1.Fill(tabela1)
            Dim datar As DataRow = tabela1.Tables(0).Rows(0)
            ' banc is the bank code from tb_cadbanc, compared below as text such as "033"; tipo is
            ' the modality text that selects the branch.
            banco = datar.Item("banc").ToString
            modalidade = datar.Item("tipo").ToString
            convenio_cedente = datar.Item("convenio_cedente").ToString
            carteira = datar.Item("carteira").ToString
            agencia = datar.Item("agencia").ToString
            conta = datar.Item("conta").ToString
            recebe_aposvencto = datar.Item("recebe_aposvencto").ToString
            segmento = datar.Item("segmento").ToString

            Dim tabela As New DataSet
            ' Billing rows are those with sistema=1 for the given year and month whose cddivida
            ' and cdsubdivida are both zero. They are joined to tb_cadlig_agua for street code and
            ' house number and ordered by sequencia_entrega.
            Dim da As New SqlDataAdapter("Select finan.*,tb_cadlig_agua.cod_logradouro,tb_cadlig_agua.numero from tb_cadastro_financeiro as finan " & _
             "inner join tb_cadlig_agua on finan.seqsistema=tb_cadlig_agua.cadastro" & _
             " where finan.sistema=1 and finan.ano = @ano and finan.mes=@mes and finan.cddivida=0 and finan.cdsubdivida=0 order by tb_cadlig_agua.sequencia_entrega", conn)
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.BigInt).Value = mes
            da.Fill(tabela)

            For Each tb As DataRow In tabela.Tables(0).Rows
                ' The three Ifs are tested independently. Their modality texts differ, so at most
                ' one runs per row. The bank check applies only to the first two branches; the
                ' "Arrecadação" branch runs for any bank.
                If banco = "033" And modalidade = "Cobrança Sem Registro" Then
                    ' valor receives the column's text and VB converts it implicitly to Decimal.
                    valor = tb.Item("valor").ToString
                    ' The generator returns a list. Item 0 is used as the bar code, item 1 as the
                    ' digitable line, and item 2 is appended after a space to nosso_numero and
                    ' passed on as dv_nossonumero.
                    lista = dbBarra033SemRegistro.GerarBoleto(tb.Item("nossonumero").ToString, valor, tb.Item("vencimento").ToString, agencia, _
                                                             convenio_cedente, carteira)
                    nosso_numero = tb.Item("nossonumero").ToString
                    nosso_numero = nosso_numero & " " & lista.Item(2).ToString
                    ' agencia_convenio joins the two values with " / ": agency 1234 and convênio
                    ' 567 give "1234 / 567". It is stored in the detail's convenio_cedente column.
                    agencia_convenio = agencia & " / " & convenio_cedente
                    codigo_barra = lista.Item(0).ToString
                    linha_digitavel = lista.Item(1).ToString
                End If
                If banco = "033" And modalidade = "Cobrança 240 Posições" Then
                    valor = tb.Item("valor").ToString
                    ' This generator takes its arguments in a different order from the one above:
                    ' agency, convênio, nosso número, value, due date. Its result list is read the
                    ' same way.
                    lista = dbBarra033_240.GERARBOLETO(agencia, convenio_cedente, tb.Item("nossonumero").ToString, valor, tb.Item("vencimento").ToString)
                    nosso_numero = tb.Item("nossonumero").ToString
                    nosso_numero = nosso_numero & " " & lista.Item(2).ToString
                    agencia_convenio = agencia & " / " & convenio_cedente
                    codigo_barra = lista.Item(0).ToString
                    linha_digitavel = lista.Item(1).ToString
                End If
                If modalidade = "Arrecadação" Then
                    valor = tb.Item("valor").ToString
                    ' The bar code is built from convênio, value, nosso número, due date, the
                    ' constant 1, recebe_aposvencto and segmento, and the digitable line is then
                    ' derived from the finished bar code.
                    codigo_barra = dbArrecadacao.GERACODIGODEBARRA(convenio_cedente, valor, tb.Item("nossonumero").ToString, tb.Item("vencimento").ToString, _
                                                     1, recebe_aposvencto, segmento)
                    linha_digitavel = dbArrecadacao.LinhaDigitavel(codigo_barra)
                    nosso_numero = tb.Item("nossonumero").ToString
                    agencia_convenio = agencia & " / " & convenio_cedente
                    ' lista is the same ArrayList for every row in this mode and only grows. Index
                    ' 2 therefore keeps the 0 added for the first row, and every detail gets "0"
                    ' as dv_nossonumero.
                    lista.Add(linha_digitavel)
                    lista.Add(0)
                    lista.Add(0)
                End If
                ' The string values are converted to the Double, Integer, Decimal and Date
                ' parameters here, at the call, so a conversion failure is caught by this method
                ' and not by GravarImpressaoArqDet. If no branch above matched, lista is still
                ' empty and Item(2) throws. That ends the batch with "Erro", and GerarArquivo then
                ' deletes the header already written.
                If GravarImpressaoArqDet(lote, contdor, tb.Item("seqsistema").ToString, tb.Item("contribuinte").ToString, _
                                                tb.Item("cod_logradouro").ToString, tb.Item("numero").ToString, tb.Item("valor").ToString, _
                                                tb.Item("vencimento").ToString, tb.Item("nossonumero").ToString, lista.Item(2).ToString, _
                                                agencia_convenio, linha_digitavel, codigo_barra, banco) <> "" Then detalhe = "Erro"
                contdor = contdor + 1
                ' Lets the form repaint and process messages while a long month is written.
                My.Application.DoEvents()
            Next
            ' Any failed insert leaves "Erro" here, even when later rows succeed. With no billing
            ' rows the result is an empty string, which GerarArquivo treats as success.
            Return detalhe
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Inserts one detail row and returns "" or "Erro". conn.Open is called without checking the
    ''' state, so the connection must be closed on entry. That holds after the adapter Fill and
    ''' after each previous insert, since both success and failure close it here.
    ''' </summary>
    Public Function GravarImpressaoArqDet(ByVal lote As Integer, ByVal sequencia As Double, ByVal cadastro As Double, _
                                          ByVal contribuinte As Double, ByVal logradouro As Integer, ByVal numero As String, _
                                          ByVal valor As Decimal, ByVal vencimento As Date, ByVal nossonumero As String, _
                                          ByVal dv_nossonumero As String, ByVal convenio_cedente As String, _
                                          ByVal linha_digitavel As String, ByVal barra_compensacao As String, ByVal banco As String)
        Try
            Dim cmd As New Data.SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_agua_impressao_arq_detalhe(lote,sequencia,cadastro,contribuinte,logradouro,numero,valor,vencimento," & _
                              "nossonumero,dv_nossonumero,convenio_cedente,linha_digitavel,barra_compensacao,banco)" & _
                                  " VALUES (@lote,@sequencia,@cadastro,@contribuinte,@logradouro,@numero,@valor,@vencimento,@nossonumero,@dv_nossonumero," & _
                                  "@convenio_cedente,@linha_digitavel,@barra_compensacao,@banco)"
            cmd.Parameters.Add("@lote", SqlDbType.Int).Value = lote
            cmd.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = sequencia
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            cmd.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@nossonumero", SqlDbType.VarChar, 30).Value = nossonumero
            cmd.Parameters.Add("@dv_nossonumero", SqlDbType.VarChar, 1).Value = dv_nossonumero
            cmd.Parameters.Add("@convenio_cedente", SqlDbType.VarChar, 50).Value = convenio_cedente
            cmd.Parameters.Add("@linha_digitavel", SqlDbType.VarChar, 100).Value = linha_digitavel
            cmd.Parameters.Add("@barra_compensacao", SqlDbType.VarChar, 100).Value = barra_compensacao
            cmd.Parameters.Add("@banco", SqlDbType.VarChar, 3).Value = banco
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Inserts the batch header, stamped with the current time and the user code WkCodUsuario.
    ''' data_geracao is the column AlimentaGrid filters and orders by. Returns "" on success and
    ''' "Erro" on any failure, and closes the connection in both cases.
    ''' </summary>
    Public Function GravarImpressaoArq(ByVal lote As Integer, ByVal ano_referente As Integer, ByVal mes_referente As Integer, _
                                       ByVal mens1 As String, ByVal mens2 As String, ByVal mens3 As String, _
                                       ByVal mens4 As String, ByVal tipo_arrecadacao As Integer)
        Try
            Dim cmd As New Data.SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_agua_impressao_arq(lote,data_geracao,id_usuario,ano_referente,mes_referente,mensagem1,mensagem2,mensagem3,mensagem4" & _
                                  ",tipo_arrecadacao) VALUES (@lote,@data_geracao,@id_usuario,@ano_referente,@mes_referente,@mensagem1,@mensagem2,@mensagem3,@mensagem4" & _
                                  ",@tipo_arrecadacao)"
            cmd.Parameters.Add("@lote", SqlDbType.Int).Value = lote
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@id_usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@ano_referente", SqlDbType.Int).Value = ano_referente
            cmd.Parameters.Add("@mes_referente", SqlDbType.Int).Value = mes_referente

            cmd.Parameters.Add("@mensagem1", SqlDbType.VarChar, 70).Value = mens1
            cmd.Parameters.Add("@mensagem2", SqlDbType.VarChar, 70).Value = mens2
            cmd.Parameters.Add("@mensagem3", SqlDbType.VarChar, 70).Value = mens3
            cmd.Parameters.Add("@mensagem4", SqlDbType.VarChar, 70).Value = mens4
            cmd.Parameters.Add("@tipo_arrecadacao", SqlDbType.Int).Value = tipo_arrecadacao
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Writes batch lote to a text file the user chooses, one fixed-width line per detail in
    ''' sequence order. Most fields are cut with Mid and then right-padded with Space to a fixed
    ''' width, and a value longer than its width with no Mid cut makes the pad count negative, which
    ''' makes Space throw. There is no Try, so failures reach the caller, and the Using block still
    ''' closes the file with the lines written so far. Returns a success message with the path, or
    ''' "" when the dialog is cancelled.
    ''' </summary>
    Public Function GerarDisco(ByVal lote As Integer, ByVal exercicio As Integer, ByVal mes As Integer)
        Dim retorno As String = ""
        Dim cont As Integer = 0
        Dim dadosencontrado As Integer

        Dim identreg As String
        Dim nome, rg, cpf, stbranco, vago, comp, nr_numero, numero, identsetor, codigorota As String
        Dim nr_end_entrega, nome_end_entrega, bairro_entrega, cep_entrega, dt_inst_hidro, categoria, esgoto As String
        Dim codsetor As Integer
        Dim obs, conta_debito_banco, numcontacorrente As String
        Dim seq, hidr, situacao, vencimentos As String
        Dim fornecimento As String = ""
        Dim debautom As String = ""
        Dim agenciadebto As String = ""
        Dim contacorr As String = ""

        Dim tabela As New DataSet
        ' Each detail is joined to tb_logradouro for its street name, so a detail whose logradouro
        ' code has no match in tb_logradouro does not appear in the file.
        Dim da As New SqlDataAdapter("Select tb_agua_impressao_arq_detalhe.*,tb_logradouro.nome as descr_logradouro from tb_agua_impressao_arq_detalhe,tb_logradouro " & _
            "where tb_agua_impressao_arq_detalhe.logradouro=tb_logradouro.codigo and tb_agua_impressao_arq_detalhe.lote=@lote order by sequencia", conn)
        da.SelectCommand.Parameters.Add("@lote", SqlDbType.Int).Value = lote
        da.Fill(tabela)

        Dim dlgSalvar As New SaveFileDialog
        dlgSalvar.InitialDirectory = "C:\"
        ' The suggested name is lote_exercicio_mes_imp_agua.txt; lote 12 and mes 3 give "12_", the
        ' year, then "_3_imp_agua.txt".
        dlgSalvar.FileName = lote & "_" & exercicio & "_" & mes & "_imp_agua.txt"
        dlgSalvar.Filter = "(*txt)|*.txt|Todos os Arquivos (*.*)|*.*"
        If dlgSalvar.ShowDialog() = DialogResult.OK Then

            ' FileMode.Create replaces any existing file with the same name. Encoding.Default
            ' writes the text in the system's default ANSI code page.
            Using file As New StreamWriter(New FileStream(dlgSalvar.FileName, System.IO.FileMode.Create), System.Text.Encoding.Default)

            For Each tb As DataRow In tabela.Tables(0).Rows
                FrmImpressao_AguaArq.PictureCarregando.Visible = True
                FrmImpressao_AguaArq.PictureCarregando.Refresh()

                ' The first field is the connection code, cut to 25 characters and right-padded,
                ' so cadastro 12345 becomes "12345" followed by 20 spaces. Its trimmed form is
                ' reused later as the key for the debt and consumption-days lookups.
                hidr = Mid(tb.Item("cadastro"), 1, 25)
                cont = 25 - Len(hidr)
                hidr = hidr & Space(cont)

                retorno = hidr

                ' The second field is the taxpayer code padded to 25. The nome variable is then
                ' reused for the taxpayer's name from tb_contribuinte, padded to 50.
                nome = Mid(tb.Item("contribuinte"), 1, 25)
                cont = 25 - Len(nome)
                nome = nome & Space(cont)

                retorno = retorno & nome

                Dim tabcontrib As New DataSet
                ' Exactly one taxpayer row is expected; with none, Rows(0) throws out of
                ' GerarDisco. rg and cpf are checked for null and become blanks of their width,
                ' and nome is not checked.
                Dim dacontrib As New SqlDataAdapter("Select nome,rg,cpf from tb_contribuinte where codigo = " & tb.Item("contribuinte") & "", conn)
                dacontrib.Fill(tabcontrib)
                Dim dataconrb As DataRow = tabcontrib.Tables(0).Rows(0)
                nome = Mid(dataconrb.Item("nome"), 1, 50)
                cont = 50 - Len(nome)
                nome = nome & Space(cont)
                retorno = retorno & nome

                If IsDBNull(dataconrb.Item("rg")) Then
                    rg = Space(14)
                Else
                    rg = Mid(dataconrb.Item("rg"), 1, 14)
                    cont = 14 - Len(rg)
                    rg = rg & Space(cont)
                End If
                retorno = retorno & rg

                If IsDBNull(dataconrb.Item("cpf")) Then
                    cpf = Space(18)
                Else
                    cpf = Mid(dataconrb.Item("cpf"), 1, 18)
                    cont = 18 - Len(cpf)
                    cpf = cpf & Space(cont)
                End If
                retorno = retorno & cpf

                ' Blank filler that keeps the following fields at fixed positions; every stbranco
                ' width is part of the layout.
                stbranco = Space(107)
                retorno = retorno & stbranco

                ' Street name (50) and house number (10) of the service address come from the
                ' detail row. Both padded values are reused below as fallbacks for the delivery
                ' address.
                nr_numero = Mid(tb.Item("descr_logradouro"), 1, 50)
                cont = 50 - Len(nr_numero)
                nr_numero = nr_numero & Space(cont)
                retorno = retorno & nr_numero

                numero = Mid(tb.Item("numero"), 1, 10)
                cont = 10 - Len(numero)
                numero = numero & Space(cont)
                retorno = retorno & numero

                vago = Space(1)
                retorno = retorno & vago

                Dim tab2 As New DataSet
                ' The connection's registration row supplies setor, complement, neighbourhood,
                ' route, sequence, delivery address, meter, sewage, situation and debit data.
                ' Exactly one row is expected, and none makes Rows(0) throw.
                Dim da2 As New SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = " & tb.Item("cadastro") & "", conn)
                da2.Fill(tab2)
                Dim dat2 As DataRow = tab2.Tables(0).Rows(0)
                ' A missing setor shows a message box for this connection and becomes 0. That 0 is
                ' later used as the setor of the water-analysis lookup, so such connections get
                ' blank analysis results unless tb_analise_agua has rows for setor 0.
                If IsDBNull(dat2.Item("cod_setor")) Then
                    MsgBox("Falta Cadastrar o Setor Analise da Agua.  Cadastro: " & tb.Item("cadastro"))
                    codsetor = 0
                Else
                    codsetor = dat2.Item("cod_setor")
                End If
                ' This 15-character setor field is blank for every line; the setor code itself is
                ' written in the 10-character field after the neighbourhood.
                identsetor = Space(15)
                retorno = retorno & identsetor

                If IsDBNull(dat2.Item("complemento")) Then
                    comp = Space(30)
                Else
                    comp = Mid(dat2.Item("complemento"), 1, 30)
                    cont = 30 - Len(comp)
                    comp = comp & Space(cont)
                End If
                retorno = retorno & comp

                If IsDBNull(dat2.Item("bairro")) Then
                    bairro_entrega = Space(50)
                Else
                    bairro_entrega = Mid(dat2.Item("bairro"), 1, 50)
                    cont = 50 - Len(bairro_entrega)
                    bairro_entrega = bairro_entrega & Space(cont)
                End If
                retorno = retorno & bairro_entrega

                If IsDBNull(dat2.Item("cod_setor")) Then
                    codigorota = Space(10)
                Else
                    ' cod_setor is not cut with Mid here, so its text must fit in 10 characters.
                    codigorota = dat2.Item("cod_setor")
                    cont = 10 - Len(codigorota)
                    codigorota = codigorota & Space(cont)
                End If
                retorno = retorno & codigorota

                If IsDBNull(dat2.Item("rota")) Then
                    identreg = Space(10)
                Else
                    identreg = Mid(dat2.Item("rota"), 1, 10)
                    cont = 10 - Len(identreg)
                    identreg = identreg & Space(cont)
                End If
                retorno = retorno & identreg

                If IsDBNull(dat2.Item("sequencia")) Then
                    seq = Space(10)
                Else
                    seq = Mid(dat2.Item("sequencia"), 1, 10)
                    cont = 10 - Len(seq)
                    seq = seq & Space(cont)
                End If
                retorno = retorno & seq

                ' When no separate delivery address is stored, the service street and number
                ' padded above are reused, so the delivery block keeps its full width either way.
                If IsDBNull(dat2.Item("endereco_entrega")) Then
                    nome_end_entrega = nr_numero
                Else
                    nome_end_entrega = Mid(dat2.Item("endereco_entrega"), 1, 50)
                    cont = 50 - Len(nome_end_entrega)
                    nome_end_entrega = nome_end_entrega & Space(cont)
                End If
                retorno = retorno & nome_end_entrega

                If IsDBNull(dat2.Item("numero_entrega")) Then
                    nr_end_entrega = numero
                Else
                    nr_end_entrega = Mid(dat2.Item("numero_entrega"), 1, 10)
                    cont = 10 - Len(nr_end_entrega)
                    nr_end_entrega = nr_end_entrega & Space(cont)
                End If
                retorno = retorno & nr_end_entrega

                stbranco = Space(31)
                retorno = retorno & stbranco

                ' A null delivery neighbourhood keeps the service neighbourhood read above,
                ' already padded to 50.
                If IsDBNull(dat2.Item("bairro_entrega")) Then
                    bairro_entrega = bairro_entrega
                Else
                    bairro_entrega = Mid(dat2.Item("bairro_entrega"), 1, 50)
                    cont = 50 - Len(bairro_entrega)
                    bairro_entrega = bairro_entrega & Space(cont)
                End If
                retorno = retorno & bairro_entrega

                If IsDBNull(dat2.Item("cep_entrega")) Then
                    cep_entrega = Space(15)
                Else
                    cep_entrega = Mid(dat2.Item("cep_entrega"), 1, 15)
                    cont = 15 - Len(cep_entrega)
                    cep_entrega = cep_entrega & Space(cont)
                End If
                retorno = retorno & cep_entrega

                stbranco = Space(72)
                retorno = retorno & stbranco

                If IsDBNull(dat2.Item("data_instalacao_hidrometro")) Then
                    dt_inst_hidro = Space(10)
                Else
                    dt_inst_hidro = Mid(dat2.Item("data_instalacao_hidrometro"), 1, 10)
                    cont = 10 - Len(dt_inst_hidro)
                    dt_inst_hidro = dt_inst_hidro & Space(cont)
                End If
                retorno = retorno & dt_inst_hidro

                stbranco = Space(10)
                retorno = retorno & stbranco

                If IsDBNull(dat2.Item("categoria")) Then
                    categoria = Space(50)
                Else
                    categoria = Mid(dat2.Item("categoria"), 1, 50)
                    cont = 50 - Len(categoria)
                    categoria = categoria & Space(cont)
                End If
                retorno = retorno & categoria

                ' numero_hidrometro goes into a 15-character field. It is followed by a constant
                ' "S" and 10 blanks.
                If IsDBNull(dat2.Item("numero_hidrometro")) Then
                    numcontacorrente = Space(15)
                Else
                    numcontacorrente = Mid(dat2.Item("numero_hidrometro"), 1, 15)
                    cont = 15 - Len(numcontacorrente)
                    numcontacorrente = numcontacorrente & Space(cont)
                End If
                retorno = retorno & numcontacorrente

                fornecimento = "S"
                retorno = retorno & fornecimento

                vago = Space(10)
                retorno = retorno & vago

                ' Sewage flag: null counts as "S"; otherwise a first character of "1" or "S" gives
                ' "S" and anything else gives "N".
                If IsDBNull(dat2.Item("esgoto")) Then
                    esgoto = "S"
                Else
                    If Mid(dat2.Item("esgoto"), 1, 1) = "1" Or Mid(dat2.Item("esgoto"), 1, 1) = "S" Then
                        esgoto = "S"
                    Else
                        esgoto = "N"
                    End If
                End If
                retorno = retorno & esgoto

                identsetor = Space(10)
                retorno = retorno & identsetor

                stbranco = Space(110)
                retorno = retorno & stbranco

                ' situacao feeds two fields: its first character padded to 5, and up to 50
                ' characters from position 5 padded to 50. "A - note" gives "A" plus 4 spaces,
                ' then "note" plus 46 spaces. A null situacao blanks both fields.
                If IsDBNull(dat2.Item("situacao")) Then
                    situacao = Space(5)
                Else
                    situacao = Mid(dat2.Item("situacao"), 1, 1)
                    cont = 5 - Len(situacao)
                    situacao = situacao & Space(cont)
                End If
                retorno = retorno & situacao

                If IsDBNull(dat2.Item("situacao")) Then
                    obs = Space(50)
                Else
                    obs = Mid(dat2.Item("situacao"), 5, 50)
                    cont = 50 - Len(obs)
                    obs = obs & Space(cont)

                End If
                retorno = retorno & obs

                stbranco = Space(45)
                retorno = retorno & stbranco

                ' Optional due day: null or 0 gives two blanks, otherwise the first two characters
                ' are used, so day 5 becomes "5 ".
                If IsDBNull(dat2.Item("vencimento_opc")) Then
                    vencimentos = Space(2)
                Else
                    If dat2.Item("vencimento_opc") = 0 Then
                        vencimentos = Space(2)
                    Else
                        vencimentos = Mid(dat2.Item("vencimento_opc"), 1, 2)
                        cont = 2 - Len(vencimentos)
                        vencimentos = vencimentos & Space(cont)
                    End If
                End If
                retorno = retorno & vencimentos

                ' Automatic debit flag: null or empty gives "N", otherwise the stored first
                ' character is written as it is.
                If IsDBNull(dat2.Item("debito_automatico")) Then
                    debautom = "N"
                Else
                    If dat2.Item("debito_automatico") = "" Then
                        debautom = "N"
                    Else
                        debautom = Mid(dat2.Item("debito_automatico"), 1, 1)
                    End If
                End If
                retorno = retorno & debautom

                If IsDBNull(dat2.Item("banco")) Then
                    conta_debito_banco = Space(3)
                Else
                    conta_debito_banco = Mid(dat2.Item("banco"), 1, 3)
                    cont = 3 - Len(conta_debito_banco)
                    conta_debito_banco = conta_debito_banco & Space(cont)
                End If
                retorno = retorno & conta_debito_banco

                If IsDBNull(dat2.Item("agencia_debito")) Then
                    agenciadebto = Space(10)
                Else
                    agenciadebto = Mid(dat2.Item("agencia_debito"), 1, 10)
                    cont = 10 - Len(agenciadebto)
                    agenciadebto = agenciadebto & Space(cont)
                End If
                retorno = retorno & agenciadebto

                If IsDBNull(dat2.Item("numero_conta")) Then
                    contacorr = Space(20)
                Else
                    contacorr = Mid(dat2.Item("numero_conta"), 1, 20)
                    cont = 20 - Len(contacorr)
                    contacorr = contacorr & Space(cont)
                End If
                retorno = retorno & contacorr

                Dim men1, men2, men3, men4 As String
                men1 = ""
                men2 = ""
                men3 = ""
                men4 = ""

                ' The four messages are taken from the form's text boxes, not from the batch
                ' header in the database. The form must therefore show this batch's messages when
                ' the file is generated; Carregar puts them there. Each message is cut and padded
                ' to 70.
                men1 = Mid(FrmImpressao_AguaArq.TxtMensagem1.Text, 1, 70)
                cont = 70 - Len(men1)
                men1 = men1 & Space(cont)

                men2 = Mid(FrmImpressao_AguaArq.TxtMensagem2.Text, 1, 70)
                cont = 70 - Len(men2)
                men2 = men2 & Space(cont)

                men3 = Mid(FrmImpressao_AguaArq.TxtMensagem3.Text, 1, 70)
                cont = 70 - Len(men3)
                men3 = men3 & Space(cont)

                men4 = Mid(FrmImpressao_AguaArq.TxtMensagem4.Text, 1, 70)
                cont = 70 - Len(men4)
                men4 = men4 & Space(cont)

                retorno = retorno & men1 & men2 & men3 & men4

                stbranco = Space(205)
                retorno = retorno & stbranco

                Dim msg2 As String
                msg2 = ""

                ' BuscaDebitoAnteriorAgua counts the connection's overdue unpaid charges. Any
                ' count above zero writes the fixed notice; otherwise this 70-character field
                ' stays blank.
                dadosencontrado = BuscaDebitoAnteriorAgua(exercicio, mes, 1, Trim(hidr))
                If dadosencontrado > 0 Then
                    msg2 = "Consta Débito(s) Anterior(es)"
                Else
                    msg2 = ""

                End If
                msg2 = Mid(msg2, 1, 70)
                cont = 70 - Len(msg2)
                msg2 = msg2 & Space(cont)

                retorno = retorno & msg2

                stbranco = Space(126)
                retorno = retorno & stbranco

                Dim RetDias As String = ""
                ' DiasConsumo gives the reading's total_dias, or 0 when the month has no reading
                ' or the query fails. 30 days becomes "30" plus 8 spaces.
                RetDias = DiasConsumo(exercicio, mes, Trim(hidr))
                Dim RetDias2 As String = ""
                RetDias2 = RetDias
                cont = 10 - Len(RetDias2)
                RetDias2 = RetDias2 & Space(cont)
                retorno = retorno & RetDias2

                stbranco = Space(10)
                retorno = retorno & stbranco

                ' The four reading fields go out as previous reading, current reading, previous
                ' reading date, current reading date. The previous ones come from the month-before
                ' lookups, and the current ones from the class fields that LeituraAtual has just
                ' refreshed for this connection.
                Dim leitAnterior As String = ""
                leitAnterior = LeituraAnterior(exercicio, mes, tb.Item("cadastro"))
                cont = 10 - Len(leitAnterior)
                leitAnterior = leitAnterior & Space(cont)
                retorno = retorno & leitAnterior
                LeituraAtual(exercicio, mes, tb.Item("cadastro"))
                Dim leitAtual As String = ""
                leitAtual = Mid(wLeitura, 1, 10)
                cont = 10 - Len(leitAtual)
                leitAtual = leitAtual & Space(cont)
                retorno = retorno & leitAtual

                Dim DtLeitAnterior As String = ""
                DtLeitAnterior = Mid(DataLeituraAnterior(exercicio, mes, tb.Item("cadastro")), 1, 10)
                cont = 10 - Len(DtLeitAnterior)
                DtLeitAnterior = DtLeitAnterior & Space(cont)
                retorno = retorno & DtLeitAnterior

                Dim DtLeitAtual As String = ""
                DtLeitAtual = Mid(wDataLeitura, 1, 10)
                cont = 10 - Len(DtLeitAtual)
                DtLeitAtual = DtLeitAtual & Space(cont)
                retorno = retorno & DtLeitAtual

                ' The current month's consumption is written twice, in two consecutive
                ' 10-character fields with the same value.
                Dim Consumo1 As String = ""
                Consumo1 = Mid(wConsumo, 1, 10)
                cont = 10 - Len(Consumo1)
                Consumo1 = Consumo1 & Space(cont)
                retorno = retorno & Consumo1

                Dim Consumo2 As String = ""
                Consumo2 = Mid(wConsumo, 1, 10)
                cont = 10 - Len(Consumo2)
                Consumo2 = Consumo2 & Space(cont)
                retorno = retorno & Consumo2

                Dim vago3 As String
                vago3 = Space(10)

                Dim ocorrencia1 As String
                ocorrencia1 = Space(30)
                Dim ocorrencia2 As String
                ocorrencia2 = Space(30)
                Dim ocorrencia3 As String
                ocorrencia3 = Space(30)
                Dim ocorrencia4 As String
                ocorrencia4 = Space(30)
                Dim ocorrencia5 As String
                ocorrencia5 = Space(30)
                Dim ocorrencia6 As String
                ocorrencia6 = Space(30)
                Dim ocorrencia7 As String
                ocorrencia7 = Space(30)

                retorno = retorno & vago3
                ' Analysis rows for the year, month and setor are counted first. When there are
                ' none, seven blank 30-character results are written and Rows(0) is never read on
                ' an empty table.
                Dim dado1 As New SqlCommand("", conn)
                dado1.CommandText = "Select count(*) from tb_analise_agua where exercicio = " & exercicio & " and mes = " & mes & " and Setor = " & codsetor
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cont = dado1.ExecuteScalar
                conn.Close()

                If cont = 0 Then
                    ocorrencia1 = Space(30)
                    ocorrencia2 = Space(30)
                    ocorrencia3 = Space(30)
                    ocorrencia4 = Space(30)
                    ocorrencia5 = Space(30)
                    ocorrencia6 = Space(30)
                    ocorrencia7 = Space(30)
                Else
                    Dim tabela1 As New DataSet
                    Dim da1 As New SqlDataAdapter("Select * from tb_analise_agua where exercicio = " & exercicio & " and mes = " & mes & " and Setor = " & codsetor & "", conn)
                    da1.Fill(tabela1)
                    ' Only the first matching analysis row is used. Its result columns go out in
                    ' the order valor1, valor5, valor2, valor3, valor4, valor6, valor7, each
                    ' followed by a constant range and unit. They are not cut with Mid, so each
                    ' must fit in 30 characters.
                    Dim datar As DataRow = tabela1.Tables(0).Rows(0)
                    ocorrencia1 = datar.Item("valor1")
                    cont = 30 - Len(ocorrencia1)
                    ocorrencia1 = ocorrencia1 & Space(cont)
                    ocorrencia2 = datar.Item("valor5")
                    cont = 30 - Len(ocorrencia2)
                    ocorrencia2 = ocorrencia2 & Space(cont)
                    ocorrencia3 = datar.Item("valor2")
                    cont = 30 - Len(ocorrencia3)
                    ocorrencia3 = ocorrencia3 & Space(cont)
                    ocorrencia4 = datar.Item("valor3")
                    cont = 30 - Len(ocorrencia4)
                    ocorrencia4 = ocorrencia4 & Space(cont)
                    ocorrencia5 = datar.Item("valor4")
                    cont = 30 - Len(ocorrencia5)
                    ocorrencia5 = ocorrencia5 & Space(cont)
                    ocorrencia6 = datar.Item("valor6")
                    cont = 30 - Len(ocorrencia6)
                    ocorrencia6 = ocorrencia6 & Space(cont)
                    ocorrencia7 = datar.Item("valor7")
                    cont = 30 - Len(ocorrencia7)
                    ocorrencia7 = ocorrencia7 & Space(cont)
                End If

                Dim dados1 As String = ""
                Dim unid1 As String = ""
                Dim dados2 As String = ""
                Dim unid2 As String = ""
                Dim dados3 As String = ""
                Dim unid3 As String = ""
                Dim dados4 As String = ""
                Dim unid4 As String = ""
                Dim dados5 As String = ""
                Dim unid5 As String = ""
                Dim dados6 As String = ""
                Dim unid6 As String = ""
                Dim dados7 As String = ""
                Dim unid7 As String = ""

                ' Constant reference ranges and units, each padded by hand to exactly 30
                ' characters; "0,2 a 2,0" has 9 characters plus 21 spaces.
                dados1 = "0,2 a 2,0" & Space(21)
                unid1 = "ppm" & Space(27)
                dados2 = "até 15" & Space(24)
                unid2 = "uH" & Space(28)
                dados3 = "0,6 a 0,8" & Space(21)
                unid3 = "ppm" & Space(27)
                dados4 = "6,0 a 9,5" & Space(21)
                unid4 = "---" & Space(27)
                dados5 = "ate 5,0" & Space(23)
                unid5 = "UT" & Space(28)
                dados6 = "ausencia em 100ml" & Space(13)
                unid6 = "UFC/100ml" & Space(21)
                dados7 = "ausencia em 100ml" & Space(13)
                unid7 = "UFC/100ml" & Space(21)

                retorno = retorno & ocorrencia1 & dados1 & unid1
                retorno = retorno & ocorrencia2 & dados2 & unid2
                retorno = retorno & ocorrencia3 & dados3 & unid3
                retorno = retorno & ocorrencia4 & dados4 & unid4
                retorno = retorno & ocorrencia5 & dados5 & unid5
                retorno = retorno & ocorrencia6 & dados6 & unid6
                retorno = retorno & ocorrencia7 & dados7 & unid7

                Dim exerm1 As String
                Dim cons1 As String
                Dim dtlei1 As String
                Dim ocorr1 As String
                Dim exerm2 As String
                Dim cons2 As String
                Dim dtlei2 As String
                Dim ocorr2 As String
                Dim exerm3 As String
                Dim cons3 As String
                Dim dtlei3 As String
                Dim ocorr3 As String
                Dim exerm4 As String
                Dim cons4 As String
                Dim dtlei4 As String
                Dim ocorr4 As String
                Dim exerm5 As String
                Dim cons5 As String
                Dim dtlei5 As String
                Dim ocorr5 As String
                Dim exerm6 As String
                Dim cons6 As String
                Dim dtlei6 As String
                Dim ocorr6 As String
                Dim exerm7 As String
                Dim cons7 As String
                Dim dtlei7 As String
                Dim ocorr7 As String
                Dim exerm8 As String
                Dim cons8 As String
                Dim dtlei8 As String
                Dim ocorr8 As String
                Dim exerm9 As String
                Dim cons9 As String
                Dim dtlei9 As String
                Dim ocorr9 As String
                Dim exerm10 As String
                Dim cons10 As String
                Dim dtlei10 As String
                Dim ocorr10 As String
                ' Ten history slots, each with month/year (7), consumption (10), reading date (10)
                ' and reading (10), start blank, so a connection with little history still gets
                ' full-width blank slots.
                exerm1 = Space(7)
                cons1 = Space(10)
                dtlei1 = Space(10)
                ocorr1 = Space(10)
                exerm2 = Space(7)
                cons2 = Space(10)
                dtlei2 = Space(10)
                ocorr2 = Space(10)
                exerm3 = Space(7)
                cons3 = Space(10)
                dtlei3 = Space(10)
                ocorr3 = Space(10)
                exerm4 = Space(7)
                cons4 = Space(10)
                dtlei4 = Space(10)
                ocorr4 = Space(10)
                exerm5 = Space(7)
                cons5 = Space(10)
                dtlei5 = Space(10)
                ocorr5 = Space(10)
                exerm6 = Space(7)
                cons6 = Space(10)
                dtlei6 = Space(10)
                ocorr6 = Space(10)
                exerm7 = Space(7)
                cons7 = Space(10)
                dtlei7 = Space(10)
                ocorr7 = Space(10)
                exerm8 = Space(7)
                cons8 = Space(10)
                dtlei8 = Space(10)
                ocorr8 = Space(10)
                exerm9 = Space(7)
                cons9 = Space(10)
                dtlei9 = Space(10)
                ocorr9 = Space(10)
                exerm10 = Space(7)
                cons10 = Space(10)
                dtlei10 = Space(10)
                ocorr10 = Space(10)


                Dim tabela2 As New DataSet
                ' All readings of the connection, newest first. The loop skips readings of a later
                ' year, and readings of the same year at or after the billed month. Each remaining
                ' reading goes into the first empty slot, and the loop stops after the tenth. For
                ' mes 5, that year's months 6 and 5 are skipped, month 4 lands in slot 1 and month
                ' 3 in slot 2.
                Dim daleitura As New SqlDataAdapter("Select * from tb_cadleitura_agua where cadastro = " & tb.Item("cadastro") & " order by exercicio desc, mes desc", conn)
                daleitura.Fill(tabela2)
                For Each leit As DataRow In tabela2.Tables(0).Rows

                    If leit.Item("exercicio") > exercicio Then
                    Else
                        If leit.Item("exercicio") = exercicio And leit.Item("mes") >= mes Then
                        Else

                            If Trim(exerm1) = "" Then
                                ' Month and year are joined without zero-padding. With a
                                ' four-digit year, month 4 gives a 6-character text padded to 7,
                                ' and month 12 fills all 7.
                                exerm1 = (Mid((leit.Item("mes") & "/" & leit.Item("exercicio")), 1, 7))
                                cont = 7 - Len(exerm1)
                                exerm1 = exerm1 & Space(cont)

                                cons1 = Mid((leit.Item("consumo")), 1, 10)
                                cont = 10 - Len(cons1)
                                cons1 = cons1 & Space(cont)

                                ' The reading date is written only when it is present and IsDate
                                ' accepts it; otherwise the slot keeps its 10 blanks.
                                If Not IsDBNull(leit.Item("dataleitura")) And IsDate(leit.Item("dataleitura")) Then
                                    dtlei1 = (leit.Item("dataleitura"))
                                    cont = 10 - Len(dtlei1)
                                    dtlei1 = dtlei1 & Space(cont)
                                End If

                                ocorr1 = Mid((leit.Item("leitura")), 1, 10)
                                cont = 10 - Len(ocorr1)
                                ocorr1 = ocorr1 & Space(cont)
                            Else
                                If Trim(exerm2) = "" Then
                                    exerm2 = (Mid((leit.Item("mes") & "/" & leit.Item("exercicio")), 1, 7))
                                    cont = 7 - Len(exerm2)
                                    exerm2 = exerm2 & Space(cont)

                                    cons2 = Mid((leit.Item("consumo")), 1, 10)
                                    cont = 10 - Len(cons2)
                                    cons2 = cons2 & Space(cont)

                                    If Not IsDBNull(leit.Item("dataleitura")) And IsDate(leit.Item("dataleitura")) Then
                                        dtlei2 = (leit.Item("dataleitura"))
                                        cont = 10 - Len(dtlei2)
                                        dtlei2 = dtlei2 & Space(cont)
                                    End If

                                    ocorr2 = Mid((leit.Item("leitura")), 1, 10)
                                    cont = 10 - Len(ocorr2)
                                    ocorr2 = ocorr2 & Space(cont)
                                Else
                                    If Trim(exerm3) = "" Then
                                        exerm3 = (Mid((leit.Item("mes") & "/" & leit.Item("exercicio")), 1, 7))
                                        cont = 7 - Len(exerm3)
                                        exerm3 = exerm3 & Space(cont)

                                        cons3 = Mid((leit.Item("consumo")), 1, 10)
                                        cont = 10 - Len(cons3)
                                        cons3 = cons3 & Space(cont)

                                        If Not IsDBNull(leit.Item("dataleitura")) And IsDate(leit.Item("dataleitura")) Then
                                            dtlei3 = (leit.Item("dataleitura"))
                                            cont = 10 - Len(dtlei3)
                                            dtlei3 = dtlei3 & Space(cont)
                                        End If

                                        ocorr3 = Mid((leit.Item("leitura")), 1, 10)
                                        cont = 10 - Len(ocorr3)
                                        ocorr3 = ocorr3 & Space(cont)
                                    Else
                                        If Trim(exerm4) = "" Then
                                            exerm4 = (Mid((leit.Item("mes") & "/" & leit.Item("exercicio")), 1, 7))
                                            cont = 7 - Len(exerm4)
                                            exerm4 = exerm4 & Space(cont)

                                            cons4 = Mid((leit.Item("consumo")), 1, 10)
                                            cont = 10 - Len(cons4)
                                            cons4 = cons4 & Space(cont)

                                            If Not IsDBNull(leit.Item("dataleitura")) And IsDate(leit.Item("dataleitura")) Then
                                                dtlei4 = (leit.Item("dataleitura"))
                                                cont = 10 - Len(dtlei4)
                                                dtlei4 = dtlei4 & Space(cont)
                                            End If

                                            ocorr4 = Mid((leit.Item("leitura")), 1, 10)
                                            cont = 10 - Len(ocorr4)
                                            ocorr4 = ocorr4 & Space(cont)
                                        Else
                                            If Trim(exerm5) = "" Then
                                                exerm5 = (Mid((leit.Item("mes") & "/" & leit.Item("exercicio")), 1, 7))
                                                cont = 7 - Len(exerm5)
                                                exerm5 = exerm5 & Space(cont)

                                                cons5 = Mid((leit.Item("consumo")), 1, 10)
                                                cont = 10 - Len(cons5)
                                                cons5 = cons5 & Space(cont)

                                                If Not IsDBNull(leit.Item("dataleitura")) And IsDate(leit.Item("dataleitura")) Then
                                                    dtlei5 = (leit.Item("dataleitura"))
                                                    cont = 10 - Len(dtlei5)
                                                    dtlei5 = dtlei5 & Space(cont)
                                                End If

                                                ocorr5 = Mid((leit.Item("leitura")), 1, 10)
                                                cont = 10 - Len(ocorr5)
                                                ocorr5 = ocorr5 & Space(cont)
                                            Else
                                                If Trim(exerm6) = "" Then
                                                    exerm6 = (Mid((leit.Item("mes") & "/" & leit.Item("exercicio")), 1, 7))
                                                    cont = 7 - Len(exerm6)
                                                    exerm6 = exerm6 & Space(cont)

                                                    cons6 = Mid((leit.Item("consumo")), 1, 10)
                                                    cont = 10 - Len(cons6)
                                                    cons6 = cons6 & Space(cont)

                                                    If Not IsDBNull(leit.Item("dataleitura")) And IsDate(leit.Item("dataleitura")) Then
                                                        dtlei6 = (leit.Item("dataleitura"))
                                                        cont = 10 - Len(dtlei6)
                                                        dtlei6 = dtlei6 & Space(cont)
                                                    End If

                                                    ocorr6 = Mid((leit.Item("leitura")), 1, 10)
                                                    cont = 10 - Len(ocorr6)
                                                    ocorr6 = ocorr6 & Space(cont)
                                                Else
                                                    If Trim(exerm7) = "" Then
                                                        exerm7 = (Mid((leit.Item("mes") & "/" & leit.Item("exercicio")), 1, 7))
                                                        cont = 7 - Len(exerm7)
                                                        exerm7 = exerm7 & Space(cont)

                                                        cons7 = Mid((leit.Item("consumo")), 1, 10)
                                                        cont = 10 - Len(cons7)
                                                        cons7 = cons7 & Space(cont)

                                                        If Not IsDBNull(leit.Item("dataleitura")) And IsDate(leit.Item("dataleitura")) Then
                                                            dtlei7 = (leit.Item("dataleitura"))
                                                            cont = 10 - Len(dtlei7)
                                                            dtlei7 = dtlei7 & Space(cont)
                                                        End If

                                                        ocorr7 = Mid((leit.Item("leitura")), 1, 10)
                                                        cont = 10 - Len(ocorr7)
                                                        ocorr7 = ocorr7 & Space(cont)
                                                    Else
                                                        If Trim(exerm8) = "" Then
                                                            exerm8 = (Mid((leit.Item("mes") & "/" & leit.Item("exercicio")), 1, 7))
                                                            cont = 7 - Len(exerm8)
                                                            exerm8 = exerm8 & Space(cont)

                                                            cons8 = Mid((leit.Item("consumo")), 1, 10)
                                                            cont = 10 - Len(cons8)
                                                            cons8 = cons8 & Space(cont)

                                                            If Not IsDBNull(leit.Item("dataleitura")) And IsDate(leit.Item("dataleitura")) Then
                                                                dtlei8 = (leit.Item("dataleitura"))
                                                                cont = 10 - Len(dtlei8)
                                                                dtlei8 = dtlei8 & Space(cont)
                                                            End If

                                                            ocorr8 = Mid((leit.Item("leitura")), 1, 10)
                                                            cont = 10 - Len(ocorr8)
                                                            ocorr8 = ocorr8 & Space(cont)
                                                        Else
                                                            If Trim(exerm9) = "" Then
                                                                exerm9 = (Mid((leit.Item("mes") & "/" & leit.Item("exercicio")), 1, 7))
                                                                cont = 7 - Len(exerm9)
                                                                exerm9 = exerm9 & Space(cont)

                                                                cons9 = Mid((leit.Item("consumo")), 1, 10)
                                                                cont = 10 - Len(cons9)
                                                                cons9 = cons9 & Space(cont)

                                                                If Not IsDBNull(leit.Item("dataleitura")) And IsDate(leit.Item("dataleitura")) Then
                                                                    dtlei9 = (leit.Item("dataleitura"))
                                                                    cont = 10 - Len(dtlei9)
                                                                    dtlei9 = dtlei9 & Space(cont)
                                                                End If

                                                                ocorr9 = Mid((leit.Item("leitura")), 1, 10)
                                                                cont = 10 - Len(ocorr9)
                                                                ocorr9 = ocorr9 & Space(cont)
                                                            Else
                                                                If Trim(exerm10) = "" Then
                                                                    exerm10 = (Mid((leit.Item("mes") & "/" & leit.Item("exercicio")), 1, 7))
                                                                    cont = 7 - Len(exerm10)

                                                                    exerm10 = exerm10 & Space(cont)

                                                                    cons10 = Mid((leit.Item("consumo")), 1, 10)
                                                                    cont = 10 - Len(cons10)
                                                                    cons10 = cons10 & Space(cont)

                                                                    If Not IsDBNull(leit.Item("dataleitura")) And IsDate(leit.Item("dataleitura")) Then
                                                                        dtlei10 = (leit.Item("dataleitura"))
                                                                        cont = 10 - Len(dtlei10)
                                                                        dtlei10 = dtlei10 & Space(cont)
                                                                    End If

                                                                    ocorr10 = Mid((leit.Item("leitura")), 1, 10)
                                                                    cont = 10 - Len(ocorr10)
                                                                    ocorr10 = ocorr10 & Space(cont)
                                                                    ' Leaves the loop once the tenth slot is filled, so
                                                                    ' older readings are never examined.
                                                                    Exit For
                                                                End If

                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' Each slot is written as month/year, consumption, reading date, 10 blanks, then
                ' reading, for all ten slots in order.
                retorno = retorno & exerm1
                retorno = retorno & cons1
                retorno = retorno & dtlei1
                retorno = retorno & Space(10)
                retorno = retorno & ocorr1

                retorno = retorno & exerm2
                retorno = retorno & cons2
                retorno = retorno & dtlei2
                retorno = retorno & Space(10)
                retorno = retorno & ocorr2

                retorno = retorno & exerm3
                retorno = retorno & cons3
                retorno = retorno & dtlei3
                retorno = retorno & Space(10)
                retorno = retorno & ocorr3

                retorno = retorno & exerm4
                retorno = retorno & cons4
                retorno = retorno & dtlei4
                retorno = retorno & Space(10)
                retorno = retorno & ocorr4

                retorno = retorno & exerm5
                retorno = retorno & cons5
                retorno = retorno & dtlei5
                retorno = retorno & Space(10)
                retorno = retorno & ocorr5

                retorno = retorno & exerm6
                retorno = retorno & cons6
                retorno = retorno & dtlei6
                retorno = retorno & Space(10)
                retorno = retorno & ocorr6

                retorno = retorno & exerm7
                retorno = retorno & cons7
                retorno = retorno & dtlei7
                retorno = retorno & Space(10)
                retorno = retorno & ocorr7

                retorno = retorno & exerm8
                retorno = retorno & cons8
                retorno = retorno & dtlei8
                retorno = retorno & Space(10)
                retorno = retorno & ocorr8

                retorno = retorno & exerm9
                retorno = retorno & cons9
                retorno = retorno & dtlei9
                retorno = retorno & Space(10)
                retorno = retorno & ocorr9

                retorno = retorno & exerm10
                retorno = retorno & cons10
                retorno = retorno & dtlei10
                retorno = retorno & Space(10)
                retorno = retorno & ocorr10

                Dim valor As String
                ' The detail's valor column is converted to text and padded to 10, with no Mid
                ' cut.
                valor = tb.Item("valor")
                cont = 10 - Len(valor)
                valor = valor & Space(cont)
                retorno = retorno & valor

                Dim trib1 As String
                trib1 = Space(5)

                Dim descstr1 As String
                descstr1 = Space(50)

                Dim vtrib1 As String
                vtrib1 = Space(10)

                Dim trib2 As String
                trib2 = Space(5)

                Dim descstr2 As String
                descstr2 = Space(50)

                Dim vtrib2 As String
                vtrib2 = Space(10)

                Dim trib3 As String
                trib3 = Space(5)

                Dim descstr3 As String
                descstr3 = Space(50)

                Dim vtrib3 As String
                vtrib3 = Space(10)

                Dim trib4 As String
                trib4 = Space(5)

                Dim descstr4 As String
                descstr4 = Space(50)

                Dim vtrib4 As String
                vtrib4 = Space(10)

                Dim trib5 As String
                trib5 = Space(5)

                Dim descstr5 As String
                descstr5 = Space(50)

                Dim vtrib5 As String
                vtrib5 = Space(10)

                Dim trib6 As String
                trib6 = Space(5)

                Dim descstr6 As String
                descstr6 = Space(50)

                Dim vtrib6 As String
                vtrib6 = Space(10)

                Dim trib7 As String
                trib7 = Space(5)

                Dim descstr7 As String
                descstr7 = Space(50)

                Dim vtrib7 As String
                vtrib7 = Space(10)

                Dim trib8 As String
                trib8 = Space(5)

                Dim descstr8 As String
                descstr8 = Space(50)

                Dim vtrib8 As String
                vtrib8 = Space(10)

                Dim trib9 As String
                trib9 = Space(5)

                Dim descstr9 As String
                descstr9 = Space(50)

                Dim vtrib9 As String
                vtrib9 = Space(10)

                Dim trib10 As String
                trib10 = Space(5)

                Dim descstr10 As String
                descstr10 = Space(50)

                Dim vtrib10 As String
                vtrib10 = Space(10)

                Dim tabela3 As New DataSet
                ' Charge items of the connection for instalment 1 of the billed month, ordered by
                ' tributo. Each one fills the next free slot of ten with code (5), description
                ' (50) and value (10). Items beyond the tenth find no free slot and are left out.
                Dim da3 As New SqlDataAdapter("Select tributo,Valor from tb_cadastro_financeiro_seq where sistema = 1 and SeqSistema = " & tb.Item("cadastro").ToString & " and ano = " & exercicio & " and mes = " & mes & " and parcela = 1 and cddivida=0 and cdsubdivida=0 order by tributo", conn)
                da3.Fill(tabela3)
                For Each tb3 As DataRow In tabela3.Tables(0).Rows

                    If Trim(trib1) = "" Then
                        trib1 = tb3.Item("tributo")
                        cont = 5 - Len(trib1)
                        trib1 = trib1 & Space(cont)
                        ' Descriptions are looked up with sistema 1 for the billed year, so each
                        ' code takes that year's entry in tb_tributos.
                        descstr1 = BuscaTributo(exercicio, 1, tb3.Item("tributo").ToString)
                        cont = 50 - Len(descstr1)
                        descstr1 = descstr1 & Space(cont)
                        vtrib1 = tb3.Item("valor")
                        cont = 10 - Len(vtrib1)
                        vtrib1 = vtrib1 & Space(cont)
                    Else
                        If Trim(trib2) = "" Then
                            trib2 = tb3.Item("tributo")
                            cont = 5 - Len(trib2)
                            trib2 = trib2 & Space(cont)
                            descstr2 = BuscaTributo(exercicio, 1, tb3.Item("tributo").ToString)
                            cont = 50 - Len(descstr2)
                            descstr2 = descstr2 & Space(cont)
                            vtrib2 = tb3.Item("valor")
                            cont = 10 - Len(vtrib2)
                            vtrib2 = vtrib2 & Space(cont)
                        Else
                            If Trim(trib3) = "" Then
                                trib3 = tb3.Item("tributo")
                                cont = 5 - Len(trib3)
                                trib3 = trib3 & Space(cont)
                                descstr3 = BuscaTributo(exercicio, 1, tb3.Item("tributo").ToString)
                                cont = 50 - Len(descstr3)
                                descstr3 = descstr3 & Space(cont)
                                vtrib3 = tb3.Item("valor")
                                cont = 10 - Len(vtrib3)
                                vtrib3 = vtrib3 & Space(cont)
                            Else
                                If Trim(trib4) = "" Then
                                    trib4 = tb3.Item("tributo")
                                    cont = 5 - Len(trib4)
                                    trib4 = trib4 & Space(cont)
                                    descstr4 = BuscaTributo(exercicio, 1, tb3.Item("tributo").ToString)
                                    cont = 50 - Len(descstr4)
                                    descstr4 = descstr4 & Space(cont)
                                    vtrib4 = tb3.Item("valor")
                                    cont = 10 - Len(vtrib4)
                                    vtrib4 = vtrib4 & Space(cont)
                                Else
                                    If Trim(trib5) = "" Then
                                        trib5 = tb3.Item("tributo")
                                        cont = 5 - Len(trib5)
                                        trib5 = trib5 & Space(cont)
                                        descstr5 = BuscaTributo(exercicio, 1, tb3.Item("tributo").ToString)
                                        cont = 50 - Len(descstr5)
                                        descstr5 = descstr5 & Space(cont)
                                        vtrib5 = tb3.Item("valor")
                                        cont = 10 - Len(vtrib5)
                                        vtrib5 = vtrib5 & Space(cont)
                                    Else
                                        If Trim(trib6) = "" Then
                                            trib6 = tb3.Item("tributo")
                                            cont = 5 - Len(trib6)
                                            trib6 = trib6 & Space(cont)
                                            descstr6 = BuscaTributo(exercicio, 1, tb3.Item("tributo").ToString)
                                            cont = 50 - Len(descstr6)
                                            descstr6 = descstr6 & Space(cont)
                                            vtrib6 = tb3.Item("valor")
                                            cont = 10 - Len(vtrib6)
                                            vtrib6 = vtrib6 & Space(cont)
                                        Else
                                            If Trim(trib7) = "" Then
                                                trib7 = tb3.Item("tributo")
                                                cont = 5 - Len(trib7)
                                                trib7 = trib7 & Space(cont)
                                                descstr7 = BuscaTributo(exercicio, 1, tb3.Item("tributo").ToString)
                                                cont = 50 - Len(descstr7)
                                                descstr7 = descstr7 & Space(cont)
                                                vtrib7 = tb3.Item("valor")
                                                cont = 10 - Len(vtrib7)
                                                vtrib7 = vtrib7 & Space(cont)
                                            Else
                                                If Trim(trib8) = "" Then
                                                    trib8 = tb3.Item("tributo")
                                                    cont = 5 - Len(trib8)
                                                    trib8 = trib8 & Space(cont)
                                                    descstr8 = BuscaTributo(exercicio, 1, tb3.Item("tributo").ToString)
                                                    cont = 50 - Len(descstr8)
                                                    descstr8 = descstr8 & Space(cont)
                                                    vtrib8 = tb3.Item("valor")
                                                    cont = 10 - Len(vtrib8)
                                                    vtrib8 = vtrib8 & Space(cont)
                                                Else
                                                    If Trim(trib9) = "" Then
                                                        trib9 = tb3.Item("tributo")
                                                        cont = 5 - Len(trib9)
                                                        trib9 = trib9 & Space(cont)
                                                        descstr9 = BuscaTributo(exercicio, 1, tb3.Item("tributo").ToString)
                                                        cont = 50 - Len(descstr9)
                                                        descstr9 = descstr9 & Space(cont)
                                                        vtrib9 = tb3.Item("valor")
                                                        cont = 10 - Len(vtrib9)
                                                        vtrib9 = vtrib9 & Space(cont)
                                                    Else
                                                        If Trim(trib10) = "" Then
                                                            trib10 = tb3.Item("tributo")
                                                            cont = 5 - Len(trib10)
                                                            trib10 = trib10 & Space(cont)
                                                            descstr10 = BuscaTributo(exercicio, 1, tb3.Item("tributo").ToString)
                                                            cont = 50 - Len(descstr10)
                                                            descstr10 = descstr10 & Space(cont)
                                                            vtrib10 = tb3.Item("valor")
                                                            cont = 10 - Len(vtrib10)
                                                            vtrib10 = vtrib10 & Space(cont)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                retorno = retorno & trib1
                retorno = retorno & descstr1
                retorno = retorno & vtrib1

                retorno = retorno & trib2
                retorno = retorno & descstr2
                retorno = retorno & vtrib2

                retorno = retorno & trib3
                retorno = retorno & descstr3
                retorno = retorno & vtrib3

                retorno = retorno & trib4
                retorno = retorno & descstr4
                retorno = retorno & vtrib4

                retorno = retorno & trib5
                retorno = retorno & descstr5
                retorno = retorno & vtrib5

                retorno = retorno & trib6
                retorno = retorno & descstr6
                retorno = retorno & vtrib6

                retorno = retorno & trib7
                retorno = retorno & descstr7
                retorno = retorno & vtrib7

                retorno = retorno & trib8
                retorno = retorno & descstr8
                retorno = retorno & vtrib8

                retorno = retorno & trib9
                retorno = retorno & descstr9
                retorno = retorno & vtrib9

                retorno = retorno & trib10
                retorno = retorno & descstr10
                retorno = retorno & vtrib10


                'carnes 
                Dim valor1, valor2 As String
                valor1 = ""
                ' The first 10 characters of the due date's text form this field; they are not
                ' padded.
                valor1 = Mid(tb.Item("Vencimento"), 1, 10)
                retorno = retorno & valor1

                valor1 = ""
                Dim mesD As String
                ' The reference month is zero-padded to two digits, so mes 3 gives "03/" followed
                ' by the year.
                mesD = mes
                If Len(mesD) = 1 Then
                    mesD = "0" & mesD
                End If
                valor1 = mesD & "/" & exercicio
                retorno = retorno & valor1

                valor1 = ""
                ' A 20-character key of the form "1-cadastro-exercicio-mes-1"; cadastro 345 with
                ' mes 3 gives "1-345-", the year, then "-3-1".
                valor1 = Mid("1-" & tb.Item("cadastro") & "-" & exercicio & "-" & mes & "-" & "1", 1, 20)
                cont = 20 - Len(valor1)
                valor1 = valor1 & Space(cont)
                retorno = retorno & valor1

                valor1 = ""
                valor1 = tb.Item("barra_compensacao")
                cont = 44 - Len(valor1)
                valor1 = valor1 & Space(cont)
                retorno = retorno & valor1

                valor1 = ""
                ' Spaces are removed from the digitable line before it is padded to 60. The bar
                ' code above keeps its text as stored and is padded to 44.
                valor1 = Replace(tb.Item("linha_Digitavel"), " ", "")
                cont = 60 - Len(valor1)
                valor1 = valor1 & Space(cont)
                retorno = retorno & valor1

                valor1 = ""
                ' Nosso número and the check value stored by GravarDetalhes are joined with "-".
                ' They are followed by the convênio text, stored as "agency / convênio", the
                ' 3-character bank code padded to 6, and a constant 60-character bank name field.
                valor1 = tb.Item("NossoNumero") & "-" & tb.Item("dv_NossoNumero")
                cont = 30 - Len(valor1)
                valor1 = valor1 & Space(cont)
                retorno = retorno & valor1

                valor1 = ""
                valor1 = tb.Item("convenio_cedente")
                cont = 30 - Len(valor1)
                valor1 = valor1 & Space(cont)
                retorno = retorno & valor1

                valor1 = ""
                valor1 = tb.Item("banco")
                cont = 6 - Len(valor1)
                valor1 = valor1 & Space(cont)
                retorno = retorno & valor1

                valor1 = ""
                valor1 = "SANTANDER" & Space(41) & Space(10)
                retorno = retorno & valor1

                valor2 = "N"
                retorno = retorno & valor2

                Dim tamanho As Integer
                tamanho = Len(retorno)
                ' A length other than 4224 shows a message with the actual length, but the line is
                ' still written, so one file can hold lines of different lengths.
                If tamanho = 4224 Then
                Else
                    MsgBox("Problemas na Estrutura do Arquivo, Contate o Suporte! Tamanho: " & tamanho)
                End If
                file.WriteLine(retorno)
            Next
            End Using
            ' retorno held the last line written; it is replaced by the success message the method
            ' returns.
            retorno = dlgSalvar.FileName & " gerado com sucesso!"
        End If
        Return retorno
    End Function

    ''' <summary>
    ''' Reads total_dias of the connection's reading for exercicio/mes. No row, or any error, gives
    ''' 0, and the value is returned as an untyped Object.
    ''' </summary>
    Public Function DiasConsumo(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Try
            Dim dias As Integer = 0
            Dim dt As DataRow
            Dim tabela As New DataSet
            Dim da As New SqlDataAdapter("Select total_dias from tb_cadleitura_agua where exercicio = @exercicio and mes = @mes and cadastro=@cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(tabela)
            If tabela.Tables(0).Rows.Count > 0 Then
                dt = tabela.Tables(0).Rows(0)
                dias = dt.Item("total_dias").ToString
            End If
            Return dias

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads the reading date of the month before exercicio/mes. January wraps to December of the
    ''' previous year: mes 1 queries month 12 of exercicio-1, and mes 7 queries month 6 of the same
    ''' year. No row or an error gives "", and a null date also gives "" through ToString.
    ''' </summary>
    Public Function DataLeituraAnterior(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Try
            Dim leiturapassada As String = ""
            If mes = 1 Then
                exercicio = exercicio - 1
                mes = 12
            Else
                mes = mes - 1
            End If
            Dim dt As DataRow
            Dim tabela As New DataSet
            Dim da As New SqlDataAdapter("Select dataleitura from tb_cadleitura_agua where exercicio = @exercicio and mes = @mes and cadastro=@cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(tabela)
            If tabela.Tables(0).Rows.Count > 0 Then
                dt = tabela.Tables(0).Rows(0)
                leiturapassada = dt.Item("dataleitura").ToString
            End If
            Return leiturapassada

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Uses the same month-before rule as DataLeituraAnterior but returns the leitura column as
    ''' text. It gives "" when there is no reading or the query fails.
    ''' </summary>
    Public Function LeituraAnterior(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Try
            Dim leiturapassada As String = ""
            If mes = 1 Then
                exercicio = exercicio - 1
                mes = 12
            Else
                mes = mes - 1
            End If
            Dim dt As DataRow
            Dim tabela As New DataSet
            Dim da As New SqlDataAdapter("Select leitura from tb_cadleitura_agua where exercicio = @exercicio and mes = @mes and cadastro=@cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(tabela)
            If tabela.Tables(0).Rows.Count > 0 Then
                dt = tabela.Tables(0).Rows(0)
                leiturapassada = dt.Item("leitura").ToString
            End If
            Return leiturapassada

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Loads the current month's reading, reading date and consumption into the class fields.
    ''' Errors are swallowed and leave the fields empty.
    ''' </summary>
    Public Sub LeituraAtual(ByVal exercicio As Integer, ByVal mes As Integer, ByVal cadastro As Double)
        Try
            Dim da As SqlDataAdapter
            Dim dt As DataRow
            Dim tabela As New DataSet

            wLeitura = ""
            wDataLeitura = ""
            wConsumo = ""
            da = New SqlDataAdapter("Select leitura,dataleitura,consumo from tb_cadleitura_agua where exercicio = @exercicio and mes = @mes and cadastro=@cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(tabela)
            ' If several readings exist for the month, only the first row returned is used.
            If tabela.Tables(0).Rows.Count > 0 Then
                dt = tabela.Tables(0).Rows(0)
                wLeitura = dt.Item("leitura").ToString
                wDataLeitura = dt.Item("dataleitura").ToString
                wConsumo = dt.Item("consumo").ToString
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the description for tributo in the given year and system through ExecuteScalar, or
    ''' Nothing when no row matches; GerarDisco then pads that to 50 blanks. There is no Try, so a
    ''' query failure reaches GerarDisco.
    ''' </summary>
    Public Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As _
                                       Integer)
        Dim cmd1 As New Data.SqlClient.SqlCommand("", conn)

        cmd1.CommandText = "Select descricao from tb_tributos where exercicio = " & exercicio & " and sistema = " & sistema & _
            " and tributo = " & Tributo
        cmd1.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim descr As String
        descr = cmd1.ExecuteScalar
        conn.Close()
        Return descr
    End Function
    ''' <summary>
    ''' Counts the connection's charges with cddivida 0, whatever their cdsubdivida, that have no
    ''' payment and a due date before today. It covers every year and month, and includes the billed
    ''' month itself once its due date has passed.
    ''' </summary>
    Public Function BuscaDebitoAnteriorAgua(ByVal exercicio As Integer, ByVal mes As Integer, _
                                            ByVal sistema As Integer, ByVal cadastro As Double)
        Dim cmd As New Data.SqlClient.SqlCommand("", conn)
        Dim qreg As Integer
        qreg = 0
        cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = " & sistema & " and seqsistema = " & cadastro & " and " & _
            "vencimento < @data and pagamento is null and cddivida=0"

        cmd.Parameters.Add("@data", SqlDbType.Date).Value = Now.Date
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        qreg = cmd.ExecuteScalar
        conn.Close()
        Return qreg
    End Function

End Class
