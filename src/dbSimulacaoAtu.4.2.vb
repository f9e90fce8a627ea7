' Builds installment agreements (parcelamentos) from the debt rows ticked in
' FrmSimulacaoAtu.GridItens. AtualizaValoresTributos covers a single registration, and
' AtualizaValoresTributosVarios merges debts into one agreement filed under sistema 100. Each
' entry point opens conn_temp and sends every selected row through AtualizaValoresSeq. It then
' obtains new debt codes, writes the financial records, inserts the tb_parcelamento header through
' GravaTbParcelamento and the per-row detail through GravaParcelamentoDet. The grid and the form's
' text boxes act as shared state, so every helper rereads the same ticked rows and must run while
' that selection is unchanged. The SQL Server helpers open conn on demand and close it after each
' statement.
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.math

Partial Public Class dbSimulacaoAtu


#Region "Parcelamento"


    ''' <summary>
    ''' Returns the new parcelamento number as text, or "Erro" when a row update or any step raises.
    ''' The header is written only after the financial records are in place, and the returned number
    ''' is then shown on the form and used for the detail rows.
    ''' </summary>
    Function AtualizaValoresTributos(ByVal DtParcelamento As Date, _
                                     ByVal Vencimento As Date, _
                                     ByVal QtdParcela As Integer, _
                                     ByVal contribuinte As Integer, _
                                     ByVal ValorTotal As Decimal, _
                                     ByVal desconto As Decimal, _
                                     ByVal valor_desconto As Decimal, _
                                     ByVal correcao_original As Decimal, _
                                     ByVal multa_original As Decimal, _
                                     ByVal juros_original As Decimal, _
                                     ByVal vencimento_unico As Boolean)

        Dim wsistema As Integer = 0, wsis As Integer = 0
        Dim wcadastro As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wcdsubdivida As Integer = 0
        ' The *_original values stay zero throughout, so each AtualizaValoresSeq call below
        ' receives zero for the original correction, fine and interest.
        Dim wvalor, wcorrecao, wmulta, wjuros, wcorrigido, wdesconto, wcorrecao_original, wmulta_original, wjuros_original As Decimal
        Dim whonorario As Decimal = 0
        wvalor = 0
        wcorrecao = 0
        wmulta = 0
        wjuros = 0
        wcorrigido = 0
        wdesconto = 0
        wcorrecao_original = 0
        wmulta_original = 0
        wjuros_original = 0

        Dim wcddivida_parc, wcdsubdivida_parc As Integer
        wcddivida_parc = 0
        wcdsubdivida_parc = 0

        Dim ip As String = ""
        Dim retorno As String = ""
        Dim cod_usuario As Integer = 0
        ' conn_temp stays open for the whole grid pass and the financial writes, and every exit
        ' path closes it. Opening it outside the Try means a failure to open is raised to the
        ' caller rather than turned into "Erro".
        conn_temp.Open()

        CriarTempTributos()

        Try
            ' Only rows whose "seleciona" cell is True take part. After the loop, wsistema and
            ' wcadastro hold the values of the last selected row. For example, with rows (sistema
            ' 1, cadastro 500) and (sistema 2, cadastro 700) ticked, the agreement is filed under
            ' sistema 2, cadastro 700. With nothing ticked, both stay 0.
            For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                If row.Cells("seleciona").Value = True Then
                    wsistema = row.Cells("sistema").Value
                    wcadastro = row.Cells("cadastro").Value
                    wano = row.Cells("ano").Value
                    wmes = row.Cells("mes").Value
                    wparcela = row.Cells("parcela").Value
                    wcddivida = row.Cells("cddivida").Value
                    wcdsubdivida = row.Cells("cdsubdivida").Value
                    wvalor = row.Cells("valor").Value
                    wcorrigido = row.Cells("corrigido").Value
                    wcorrecao = row.Cells("correcao").Value
                    wmulta = row.Cells("multa").Value
                    wjuros = row.Cells("juros").Value
                    wdesconto = row.Cells("desconto").Value
                    whonorario = row.Cells("honorario").Value
                    ' An empty string from AtualizaValoresSeq means success. Any other text stops
                    ' the whole operation before any parcelamento data is written.
                    retorno = AtualizaValoresSeq(wsistema, wcadastro, wano, wmes, wparcela, wcddivida, wcdsubdivida, wvalor, wcorrigido, wdesconto, wjuros, wmulta, wcorrecao, 0, whonorario, wcorrecao_original, wmulta_original, wjuros_original)
                    If retorno <> "" Then
                        conn_temp.Close()
                        Return "Erro"
                    End If
                End If
            Next

            ' The new debt codes are stored in the form's hidden text boxes so that other form
            ' code can read the codes of the agreement just created.
            wcddivida = BuscaCdDivida()
            wcdsubdivida = BuscaCdSubDivida(wsistema, wcadastro, wcddivida)
            FrmSimulacaoAtu.TxtWcddivida.Text = wcddivida
            FrmSimulacaoAtu.TxtWcdsubdivida.Text = wcdsubdivida

            ' The result of GravaParcelamentoSeq is overwritten further down and is not checked
            ' here.
            retorno = GravaParcelamentoSeq(wsistema, wcadastro, Vencimento, wcddivida, wcdsubdivida, QtdParcela, vencimento_unico)

            ' Fills the registration box only when the user left it blank, using the registration
            ' of the last selected row.
            If FrmSimulacaoAtu.TxtCadastro.Text = "" Then
                FrmSimulacaoAtu.TxtCadastro.Text = wcadastro
            End If

            ''GRAVANDO FINANCEIRO
            If FrmSimulacaoAtu.ChCorrente.Checked = False Then
                ' When ChCorrente is unchecked, the agreement date goes to GravaFinan. Otherwise
                ' an empty string is passed in its place. Afterwards, AtualizaRegistrosFinan marks
                ' each selected row as settled by the new debt codes, with parcelamento number 0
                ' because the header does not exist yet.
                GravaFinan(contribuinte, wsistema, wcadastro, wcddivida, wcdsubdivida, ValorTotal, DtParcelamento)
            Else
                GravaFinan(contribuinte, wsistema, wcadastro, wcddivida, wcdsubdivida, ValorTotal, "")
            End If

            ''ATUALIZA REGISTROS NO FINANCEIRO
            AtualizaRegistrosFinan(DtParcelamento, wcddivida, wcdsubdivida, 0)

            AtualizaRegistrosFinanSeq(DtParcelamento)

            ' conn_temp is closed before the header insert, which runs on conn, and not on
            ' conn_temp.
            conn_temp.Close()

            ' If the caller passed no discount value but the form shows one, the form value is
            ' used. "0,00" is the comma-decimal text for an empty discount, and the string is
            ' converted to Decimal implicitly with the current culture.
            If valor_desconto = 0 And FrmSimulacaoAtu.TxtVlDesc.Text <> "0,00" Then

                valor_desconto = FrmSimulacaoAtu.TxtVlDesc.Text

            End If


            ''GRAVANDO TABELA DE PAGAMENTO PARCELADO
            retorno = GravaTbParcelamento(DtParcelamento, Vencimento, QtdParcela, contribuinte, wsistema, wcadastro, FrmSimulacaoAtu.TxtValor.Text, FrmSimulacaoAtu.TxtCorrecao.Text, FrmSimulacaoAtu.TxtMulta.Text, FrmSimulacaoAtu.TxtJuros.Text, FrmSimulacaoAtu.TxtValorCorrigido.Text, wcddivida, wcdsubdivida, desconto, valor_desconto, correcao_original, multa_original, juros_original, FrmSimulacaoAtu.TxtHonorario.Text)
            ' A numeric result is the id of the new tb_parcelamento row. Only then are the detail
            ' rows written, each linked to that id.
            If IsNumeric(retorno) Then
                FrmSimulacaoAtu.TxtNrParcelamento.Text = retorno
                'GRAVANDO TABELA DE COMPENSAÇÃO
                GravaParcelamentoDet(retorno)
            End If

            Return retorno

        Catch ex As Exception
            ' Checks the state first because the connection may already be closed if the error
            ' happened after the financial writes.
            If conn_temp.State = ConnectionState.Open Then
                conn_temp.Close()
            End If
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Same flow as AtualizaValoresTributos, but the agreement is filed under sistema 100 with the
    ''' new tb_parcelamento id as its registration. For that reason the header must be inserted
    ''' before GravaParcelamentoSeq, GravaFinan and AtualizaRegistrosFinan, which all need that id.
    ''' </summary>
    Function AtualizaValoresTributosVarios(ByVal DtParcelamento As Date, _
                                           ByVal Vencimento As Date, _
                                           ByVal QtdParcela As Integer, _
                                           ByVal contribuinte As Integer, _
                                           ByVal ValorTotal As Decimal, _
                                           ByVal desconto As Decimal, _
                                           ByVal valor_desconto As Decimal, _
                                           ByVal correcao_original As Decimal, _
                                           ByVal multa_original As Decimal, _
                                           ByVal juros_original As Decimal, _
                                           ByVal vencimento_unico As Boolean)

        Dim w_retorno As String = ""

        Dim wcddivida, wcdsubdivida As Integer
        wcddivida = 0
        wcdsubdivida = 0

        Dim retorno As String

        Dim wsistema As Integer = 0, wsis As Integer = 0
        Dim wcadastro As Double = 0
        Dim wano As Integer = 0
        Dim wmes As Integer = 0
        Dim wparcela As Integer = 0
        Dim wcddivida_trib As Integer = 0
        Dim wcdsubdivida_trib As Integer = 0

        Dim wvalor, wcorrecao, wmulta, wjuros, wcorrigido, wdesconto, wvalor_desconto, wcorrecao_original, wmulta_original, wjuros_original As Decimal
        Dim whonorario As Decimal = 0

        wvalor = 0
        wcorrecao = 0
        wmulta = 0
        wjuros = 0
        wcorrigido = 0
        wdesconto = 0
        wvalor_desconto = 0
        wcorrecao_original = 0
        wmulta_original = 0
        wjuros_original = 0

        Dim wcddivida_parc, wcdsubdivida_parc As Integer
        wcddivida_parc = 0
        wcdsubdivida_parc = 0

        Dim ip As String = ""
        Dim cod_usuario As Integer = 0
        conn_temp.Open()

        CriarTempTributos()

        Try
            ' Per-row codes go into *_trib variables so that wcddivida and wcdsubdivida stay free
            ' for the codes of the merged agreement.
            For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
                If row.Cells("seleciona").Value = True Then
                    wsistema = row.Cells("sistema").Value
                    wcadastro = row.Cells("cadastro").Value
                    wano = row.Cells("ano").Value
                    wmes = row.Cells("mes").Value
                    wparcela = row.Cells("parcela").Value
                    wcddivida_trib = row.Cells("cddivida").Value
                    wcdsubdivida_trib = row.Cells("cdsubdivida").Value
                    wvalor = row.Cells("valor").Value
                    wcorrigido = row.Cells("corrigido").Value
                    wcorrecao = row.Cells("correcao").Value
                    wmulta = row.Cells("multa").Value
                    wjuros = row.Cells("juros").Value
                    wdesconto = row.Cells("desconto").Value
                    whonorario = row.Cells("honorario").Value
                    w_retorno = AtualizaValoresSeq(wsistema, wcadastro, wano, wmes, _
                                                   wparcela, wcddivida_trib, wcdsubdivida_trib, wvalor, _
                                                   wcorrigido, wdesconto, wjuros, wmulta, wcorrecao, 0, whonorario, wcorrecao_original, wmulta_original, wjuros_original)
                    If w_retorno <> "" Then
                        conn_temp.Close()
                        Return "Erro"
                    End If

                End If
            Next

            wcddivida = BuscaCdDivida()
            ' The sub-debt code is looked up for sistema 100, with the taxpayer code passed where
            ' a registration would normally go, since the merged agreement has no registration of
            ' its own yet.
            wcdsubdivida = BuscaCdSubDividaVarios(100, contribuinte, wcddivida)
            FrmSimulacaoAtu.TxtWcddivida.Text = wcddivida
            FrmSimulacaoAtu.TxtWcdsubdivida.Text = wcdsubdivida

            ' Uses the same fallback to the form's discount box as the single-registration path.
            If valor_desconto = 0 And FrmSimulacaoAtu.TxtVlDesc.Text <> "0,00" Then

                valor_desconto = FrmSimulacaoAtu.TxtVlDesc.Text

            End If

            ''GRAVANDO TABELA DE PAGAMENTO PARCELADO
            w_retorno = GravaTbParcelamento(DtParcelamento, Vencimento, QtdParcela, contribuinte, 100, 0, FrmSimulacaoAtu.TxtValor.Text, FrmSimulacaoAtu.TxtCorrecao.Text, FrmSimulacaoAtu.TxtMulta.Text, FrmSimulacaoAtu.TxtJuros.Text, FrmSimulacaoAtu.TxtValorCorrigido.Text, wcddivida, wcdsubdivida, desconto, valor_desconto, correcao_original, multa_original, juros_original, FrmSimulacaoAtu.TxtHonorario.Text)

            ' Unlike the single-registration path, a non-numeric result aborts here, before
            ' anything is written to the financial tables.
            If IsNumeric(w_retorno) Then

                ' Makes the header's cadastro equal to its id, so the agreement refers to itself
                ' under sistema 100.
                AtualizaCadastroParc(w_retorno)

                FrmSimulacaoAtu.TxtNrParcelamento.Text = w_retorno

                'GRAVANDO TABELA DE COMPENSAÇÃO
                GravaParcelamentoDet(w_retorno)

            Else

                conn_temp.Close()
                Return "Erro"

            End If

            FrmSimulacaoAtu.TxtWcddivida.Text = wcddivida
            FrmSimulacaoAtu.TxtWcdsubdivida.Text = wcdsubdivida

            ' From here on, the parcelamento id string acts as the registration: it goes to
            ' GravaParcelamentoSeq, the registration box, GravaFinan and AtualizaRegistrosFinan,
            ' converted implicitly to the numeric parameter types.
            retorno = GravaParcelamentoSeq(100, w_retorno, Vencimento, wcddivida, wcdsubdivida, QtdParcela, vencimento_unico)

            If FrmSimulacaoAtu.TxtCadastro.Text = "" Then
                FrmSimulacaoAtu.TxtCadastro.Text = w_retorno
            End If

            ''GRAVANDO FINANCEIRO
            If FrmSimulacaoAtu.ChCorrente.Checked = False Then
                GravaFinan(contribuinte, 100, w_retorno, wcddivida, wcdsubdivida, ValorTotal, DtParcelamento)
            Else
                GravaFinan(contribuinte, 100, w_retorno, wcddivida, wcdsubdivida, ValorTotal, "")
            End If

            ''ATUALIZA REGISTROS NO FINANCEIRO
            AtualizaRegistrosFinan(DtParcelamento, wcddivida, wcdsubdivida, w_retorno)

            AtualizaRegistrosFinanSeq(DtParcelamento)

            conn_temp.Close()

            Return w_retorno

        Catch ex As Exception
            ' Closes without checking the state. Every path that reaches this handler still has
            ' conn_temp open.
            conn_temp.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Writes one tb_parcelamento_det row per ticked grid row, copying that row's values and
    ''' linking them to the header id. Because the INSERT lists no columns, the sixteen values must
    ''' match the table's column order exactly.
    ''' </summary>
    Sub GravaParcelamentoDet(ByVal id As Integer)

        Dim wano, wmes, wparcela, wcddivida, wcdsubdivida As Integer
        wano = 0
        wmes = 0
        wparcela = 0
        wcddivida = 0
        wcdsubdivida = 0

        Dim wcadastro As Double = 0
        Dim wsistema As Integer = 0

        Dim wvencimento As Date
        Dim wvalor, wcorrecao, wmulta, wjuros, wcorrigido, whonorario, wdesconto As Decimal

        wvalor = 0
        wcorrecao = 0
        wmulta = 0
        wjuros = 0
        wcorrigido = 0
        whonorario = 0
        wdesconto = 0

        Dim ip As String = ""
        Dim cod_usuario As Integer = 0

        ' Rereads the grid, so the selection must be the same one used to build the header.
        ' Otherwise the detail rows would not match its totals.
        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then

                wcadastro = row.Cells("cadastro").Value
                wano = row.Cells("ano").Value
                wmes = row.Cells("mes").Value
                wparcela = row.Cells("parcela").Value
                wcddivida = row.Cells("cddivida").Value
                wcdsubdivida = row.Cells("cdsubdivida").Value
                wvencimento = row.Cells("vencimento").Value
                wvalor = row.Cells("valor").Value
                wcorrecao = row.Cells("correcao").Value
                wmulta = row.Cells("multa").Value
                wjuros = row.Cells("juros").Value
                wcorrigido = row.Cells("corrigido").Value
                whonorario = row.Cells("honorario").Value
                wdesconto = row.Cells("desconto").Value
                wsistema = row.Cells("sistema").Value

                ' A new command is built for each row, so parameters never pile up across
                ' iterations.
                Dim cmd As New SqlCommand("", conn)

                cmd.CommandText = "insert into tb_parcelamento_det values(@id,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@honorario,@desconto,@cadastro,@sistema)"

                cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = wvencimento
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = wvalor
                cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wcorrecao
                cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = wmulta
                cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = wjuros
                cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = wcorrigido
                cmd.Parameters.Add("@honorario", SqlDbType.Decimal).Value = whonorario
                cmd.Parameters.Add("@desconto", SqlDbType.Decimal).Value = wdesconto
                cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema

                cmd.Connection = conn

                ' Opens the connection only when it is closed and closes it after each row, so
                ' each insert runs on its own connection cycle.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                cmd.ExecuteNonQuery()
                conn.Close()

                cmd = Nothing

            End If
        Next

    End Sub

    ''' <summary>
    ''' Inserts the agreement header and returns the id produced by fIdentity. The caller passes
    ''' form text for the amount fields, which is converted to Decimal by VB's implicit conversion.
    ''' </summary>
    Function GravaTbParcelamento(ByVal data_parcelamento As Date, _
                                 ByVal vencimento As Date, _
                                 ByVal qtd_parcela As Integer, _
                                 ByVal contribuinte As Integer, _
                                 ByVal sistema As Integer, _
                                 ByVal cadastro As Double, _
                                 ByVal valor As Decimal, _
                                 ByVal correcao As Decimal, _
                                 ByVal multa As Decimal, _
                                 ByVal juros As Decimal, _
                                 ByVal valor_corrigido As Decimal, _
                                 ByVal cddivida_parc As Integer, _
                                 ByVal cdsubdivida_parc As Integer, _
                                 ByVal desconto As Decimal, _
                                 ByVal valor_desconto As Decimal, _
                                 ByVal correcao_original As Decimal, _
                                 ByVal multa_original As Decimal, _
                                 ByVal juros_original As Decimal,
                                 ByVal honorario As Decimal)

        Dim cmd As New SqlCommand("", conn)

        Dim retorno As Integer = 0

        Try
            cmd.CommandText = "INSERT INTO tb_parcelamento(data,hora,data_parcelamento,vencimento,qtd_parcela,contribuinte,sistema,cadastro,valor,correcao,multa,juros,valor_corrigido,cddivida_parc,cdsubdivida_parc,usuario,desconto,valor_desconto,correcao_original,multa_original,juros_original,honorario,lei) VALUES (@data,@hora,@data_parcelamento,@vencimento,@qtd_parcela,@contribuinte,@sistema,@cadastro,@valor,@correcao,@multa,@juros,@valor_corrigido,@cddivida_parc,@cdsubdivida_parc,@usuario,@desconto,@valor_desconto,@correcao_original,@multa_original,@juros_original,@honorario,@lei)"
            ' The record date and time come from the local clock, while data_parcelamento is the
            ' agreement date chosen by the caller.
            cmd.Parameters.Add("@data", SqlDbType.Date).Value = Now
            ' The time is stored as the long-time text of the current culture, limited to 10
            ' characters.
            cmd.Parameters.Add("@hora", SqlDbType.VarChar, 10).Value = FormatDateTime(Now, DateFormat.LongTime)
            cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@qtd_parcela", SqlDbType.Int).Value = qtd_parcela
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
            cmd.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            cmd.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            ' The user and the legal basis come from the shared values WkCodUsuario and wlei, not
            ' from parameters.
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@desconto", SqlDbType.Decimal).Value = desconto
            cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
            cmd.Parameters.Add("@correcao_original", SqlDbType.Decimal).Value = correcao_original
            cmd.Parameters.Add("@multa_original", SqlDbType.Decimal).Value = multa_original
            cmd.Parameters.Add("@juros_original", SqlDbType.Decimal).Value = juros_original
            cmd.Parameters.Add("@honorario", SqlDbType.Decimal).Value = honorario
            cmd.Parameters.Add("@lei", SqlDbType.VarChar, 255).Value = wlei

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' ExecuteNonQuery returns the number of rows affected, 1 for a successful insert. That
            ' count is kept only until fIdentity replaces it.
            retorno = cmd.ExecuteNonQuery

            ' The identity is read while conn is still open, before it is closed, and the value is
            ' returned to the caller as the parcelamento number.
            If retorno > 0 Then
                retorno = fIdentity()
            End If
            conn.Close()

            Return retorno

        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Marks every selected row in tb_cadastro_financeiro as settled by the agreement. The date
    ''' goes into both pagamento and data_parcelamento, and the row points to the new debt codes and
    ''' parcelamento number. Callers pass 0 for the number when the header does not exist yet.
    ''' </summary>
    Sub AtualizaRegistrosFinan(ByVal pagamento As Date, ByVal cddivida_parc As Integer, ByVal cdsubdivida_parc As Integer, ByVal parcelamento As Double)

        Dim wsistema As Integer = 0, wcadastro As Double = 0, wano As Integer = 0, wmes As Integer = 0, wparcela As Integer = 0, wcddivida As Integer = 0, wcdsubdivida As Integer = 0
        Dim sql As String = ""
        Dim ip As String = ""
        For Each row As DataGridViewRow In FrmSimulacaoAtu.GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                wsistema = row.Cells("sistema").Value
                wcadastro = row.Cells("cadastro").Value
                wano = row.Cells("ano").Value
                wmes = row.Cells("mes").Value
                wparcela = row.Cells("parcela").Value
                wcddivida = row.Cells("cddivida").Value
                wcdsubdivida = row.Cells("cdsubdivida").Value

                Dim cmd As New SqlCommand("", conn)
                ' Allows up to 120 seconds per update, longer than the default command timeout.
                cmd.CommandTimeout = 120
                ' Rows are matched on the full key of sistema, seqsistema, year, month,
                ' installment, debt and sub-debt, so only the exact installment shown in the grid
                ' is touched. A grid row with no match updates nothing and raises no error.
                sql = "update tb_cadastro_financeiro set pagamento=@pagamento,data_parcelamento=@pagamento,cddivida_parc = @cddivida_parc,cdsubdivida_parc=@cdsubdivida_parc,nrparcelamento=@nrparcelamento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
                cmd.CommandText = sql
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                ' The grid's "cadastro" value is matched against the seqsistema column.
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = wano
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                cmd.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
                cmd.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
                cmd.Parameters.Add("@nrparcelamento", SqlDbType.BigInt).Value = parcelamento

                ' Each update opens and closes conn in turn, matching the other helpers that share
                ' this connection.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmd.ExecuteNonQuery()
                conn.Close()
                cmd = Nothing

            End If
        Next

    End Sub

    ''' <summary>
    ''' Sets the header's cadastro to its own id, which the sistema 100 path requires before it
    ''' files the agreement's financial records under that id.
    ''' </summary>
    Sub AtualizaCadastroParc(ByVal id As Double)

        Dim cmd As New SqlCommand("", conn)
        ' The unprefixed id on the right of SET refers to the row's column, so the value comes
        ' from the table and not from the parameter.
        cmd.CommandText = "update tb_parcelamento set cadastro=id WHERE id = @id"
        cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

#End Region

End Class
