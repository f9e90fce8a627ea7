' Maintenance routines for the conversion form, each run against the shared SQL Server connection
' conn. They look up the highest installment of a debt, write the gap between a financial entry
' and its breakdown as a new breakdown row, copy point rows into the next exercise, apply
' re-registration building areas after logging a before-image, and recompute a
' penalty-and-interest discount for DAM detail lines. Each database helper opens conn only when it
' is closed and closes it again once its statement has run, so the button handlers can call them
' in sequence inside loops over DataSets they have already filled.
Imports System.Math
Imports System
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports System.Linq
Imports System.Data.SqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export
Imports System.Data.OleDb

Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the highest parcela recorded for one debt, matched on system, sequence, debt code,
    ''' sub-debt code and inscription date, as an Object that holds an Integer.
    ''' </summary>
    Public Function QtdParcelaParc(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_inscricao As Date) As Object
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim qtd As Integer = 0
            cmd.CommandText = "Select max(parcela) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida and cdsubdivida = @cdsubdivida and data_inscricao_divida=@data_inscricao_divida"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' MAX over no rows gives NULL, and converting DBNull to Integer throws, so the Catch
            ' below turns a debt with no installments into 0, the same result any query error
            ' produces.
            qtd = cmd.ExecuteScalar
            conn.Close()
            QtdParcelaParc = qtd
        Catch ex As Exception
            QtdParcelaParc = 0
        End Try
    End Function
    ''' <summary>
    ''' Requires a password before running the reconciliation; any entry that differs from the
    ''' application setting stops here.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        Dim senha As String = InputBox("Senha:", "")
        If senha <> My.Settings.SenhaInconsistenciaConversao Then
            MsgBox("Senha Inválida!")
            Exit Sub
        End If
        ' Runs for sistema 1, with the date part of TxtPagamento as the lower bound on due dates.
        Gerar_Inconsistencia(1, TxtPagamento.Value.Date)
    End Sub
    ''' <summary>
    ''' For each principal entry of the given system, compares its valor with the total that
    ''' SomaValorSeq returns for the same key and inserts a tributo 3 row into
    ''' tb_cadastro_financeiro_seq covering the difference. Example: valor 110.00 against a total of
    ''' 100.00 gives dif 10.00, inserted as an open or a paid row depending on pagamento; a total of
    ''' 0 inserts the full valor instead.
    ''' </summary>
    Public Sub Gerar_Inconsistencia(sistema As Integer, data As Date)
        Dim str_sql As String
        Dim ds_inconsistencia As New DataSet()
        str_sql = ""
        Dim valor_tot As Decimal
        valor_tot = 0.0
        Dim dif As Decimal
        dif = 0

        ' Only entries with cddivida and cdsubdivida both 0 are read, and only those due on or
        ' after the chosen date; older entries are not checked.
        str_sql = "select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,pagamento from tb_cadastro_financeiro where sistema=@sistema and vencimento >= @pagamento and cddivida=0 and cdsubdivida=0"
        Dim adapters As New SqlDataAdapter(str_sql, conn)
        adapters.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        adapters.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = data
        adapters.Fill(ds_inconsistencia)
        For Each rw As DataRow In ds_inconsistencia.Tables(0).Rows
            valor_tot = 0.0
            dif = 0
            valor_tot = SomaValorSeq(rw("sistema"), rw("seqsistema"), rw("ano"), rw("mes"), rw("parcela"), rw("cddivida"), rw("cdsubdivida"))
            ' A zero total inserts the whole valor as an unpaid row regardless of pagamento, and
            ' the message box then halts the loop until it is dismissed.
            If valor_tot = 0 Then
                inserirtributo(rw("sistema"), rw("seqsistema"), rw("ano"), rw("mes"), rw("parcela"), rw("cddivida"), rw("cdsubdivida"), rw("valor"), rw("vencimento"))
                MsgBox("erro")
            Else
                ' Equal totals insert nothing. Otherwise dif is negative when the total exceeds
                ' valor, and it is inserted with its sign as it is.
                If valor_tot <> rw("valor") Then
                    dif = rw("valor") - valor_tot
                    ' Any difference other than exactly 10 shows a blocking message box; the
                    ' insert below runs either way.
                    If dif <> 10 Then
                        MsgBox("fer")
                    End If
                    ' A null pagamento takes the unpaid insert with the due date only; a present
                    ' one takes the paid variant, which also records the payment date and uses dif
                    ' as the amount paid.
                    If IsDBNull(rw("pagamento")) Then
                        inserirtributo(rw("sistema"), rw("seqsistema"), rw("ano"), rw("mes"), rw("parcela"), rw("cddivida"), rw("cdsubdivida"), dif, rw("vencimento"))
                    Else
                        inserirtributoPago(rw("sistema"), rw("seqsistema"), rw("ano"), rw("mes"), rw("parcela"), rw("cddivida"), rw("cdsubdivida"), dif, rw("vencimento"), rw("pagamento"))
                    End If
                End If
            End If
            ' Lets the form repaint between rows; it also processes pending clicks while the loop
            ' is still running.
            My.Application.DoEvents()
        Next
        MsgBox("Inconsistência Gerada com Sucesso!", MsgBoxStyle.Information, "Dam Duplicado")
    End Sub
    ''' <summary>
    ''' Inserts one breakdown row with tributo fixed at 3 and no payment columns. No duplicate check
    ''' is made, so two calls with the same key add two rows unless the table itself rejects the
    ''' second.
    ''' </summary>
    Public Sub inserirtributo(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, vencimento As Date)
        Dim cmd As New SqlCommand("", conn)
        Dim tributo As Integer = 3
        cmd.CommandText = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) values (@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@valor,@vencimento)"
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Same insert as inserirtributo plus pagamento and valor_pago.
    ''' </summary>
    Public Sub inserirtributoPago(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, vencimento As Date, pagamento As Date)
        Dim cmd As New SqlCommand("", conn)
        Dim tributo As Integer = 3
        cmd.CommandText = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento,pagamento,valor_pago) values (@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@tributo,@valor,@vencimento,@pagamento,@valor_pago)"
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
        cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
        ' valor_pago receives the same amount as valor, so the row is recorded as paid in full.
        cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Copies point rows from a hard-coded source exercise into the following one, one row at a
    ''' time, skipping a row when its cadastro and ponto already exist in the target. Because the
    ''' check ignores subponto, source rows (cadastro 5, ponto 1, subponto 7) and (5, 1, 8) copy
    ''' only the first.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        Dim str_sql As String
        Dim ds As New DataSet()
        str_sql = ""
        Dim cadastro As Double = 4390
        Dim exercicio_antigo As Integer = 0
        Dim cadastro_antigo As Double = 0
        Dim ponto As Integer = 0
        Dim subponto As Integer = 0
        Dim tot As Integer = 0


        ' The ordering by cadastro, ponto and subponto decides which subponto is copied when
        ' several rows share a ponto: the lowest one comes first and is the one inserted.
        str_sql = "select * from tb_cadastro_iptu_pontos where exercicio=2018 order by exercicio,cadastro,ponto,subponto"
        Dim adapters As New SqlDataAdapter(str_sql, conn)

        adapters.Fill(ds)


        For Each rw As DataRow In ds.Tables(0).Rows

            exercicio_antigo = rw("exercicio")
            cadastro_antigo = rw("cadastro")
            ponto = rw("ponto")
            subponto = rw("subponto")

            '--------------Enviar a Consulta

            Dim cmed As New SqlCommand("", conn)
            ' Counted in the database on each pass rather than in the loaded DataSet, so rows
            ' inserted earlier in this same loop already count as existing.
            cmed.CommandText = "select count(*) from tb_cadastro_iptu_pontos where exercicio=@exercicio and cadastro=@cadastro and ponto=@ponto"

            cmed.Parameters.Add("@exercicio", SqlDbType.Int).Value = 2019
            cmed.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro_antigo
            cmed.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
            If conn.State = ConnectionState.Closed Then conn.Open()

            tot = cmed.ExecuteScalar
            conn.Close()
            ' The DataSet is already filled, so dropping the adapter reference does not affect the
            ' rows being looped over.
            adapters = Nothing

            My.Application.DoEvents()

            If tot = 0 Then
                gravar_pontos(2019, cadastro_antigo, ponto, subponto)
            End If

        Next
        MsgBox("Final da Operação ", MsgBoxStyle.Information, "Geração de Dados")


    End Sub
    ''' <summary>
    ''' Inserts one point row without looking for an existing one; callers that need to avoid
    ''' duplicates check first or delete first.
    ''' </summary>
    Public Sub gravar_pontos(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal ponto As Integer, ByVal subponto As Integer)


        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "INSERT INTO tb_cadastro_iptu_pontos(exercicio,cadastro,ponto,subponto) values (@exercicio,@cadastro,@ponto,@subponto)"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
        cmd.Parameters.Add("@subponto", SqlDbType.Int).Value = subponto
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()


    End Sub
    ''' <summary>
    ''' Removes all point rows of one property in one exercise, whatever their ponto; Button26 calls
    ''' it before writing a fresh set.
    ''' </summary>
    Public Sub DeletaPontos(ByVal exercicio As Integer, ByVal cadastro As Double)


        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_cadastro_iptu_pontos where exercicio = @exercicio and cadastro = @cadastro"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()


    End Sub
    ''' <summary>
    ''' Applies edificacao from each recadastramento row with a positive area to the property's
    ''' records in the target exercise, logging the current property and point rows first. A
    ''' property whose stored edificacao is 0 or null also gets construction type and conservation
    ''' state 2, and its points are replaced with four fixed ponto/subponto pairs; otherwise only
    ''' edificacao changes.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        Dim str_sql As String
        Dim str_update As String
        Dim ds As New DataSet()
        str_sql = ""
        str_update = ""
        Dim cadastro As Double = 0
        Dim edificacao As Decimal = 0.0
        Dim exercicio As Integer = 0
        Dim tot As Integer = 0

        str_sql = "select * from recadastramento where edificacao > 0 order by cadastro"
        Dim adapters As New SqlDataAdapter(str_sql, conn)

        adapters.Fill(ds)

        For Each rw As DataRow In ds.Tables(0).Rows
            cadastro = rw("cadastro")
            edificacao = rw("edificacao")

            '--------------Enviar a Consulta

            Dim cmed As New SqlCommand("", conn)
            ' A positive count of area-less records for the property selects the branch that also
            ' rewrites type, state and points.
            cmed.CommandText = "select count(*) from tb_cadastro_iptu where exercicio=@exercicio and cadastro=@cadastro and (edificacao=0 or edificacao is null)"

            cmed.Parameters.Add("@exercicio", SqlDbType.Int).Value = 2019
            cmed.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If conn.State = ConnectionState.Closed Then conn.Open()

            tot = cmed.ExecuteScalar
            conn.Close()
            ' Runs before the update and the point rewrite so that the logged copy holds the
            ' previous values; moved after them, it would log the new ones.
            GravarTabelaAlteracao(2019, cadastro)
            If tot > 0 Then
                str_update = "update tb_cadastro_iptu set edificacao = @edificacao,codigo_tipodeconstrucao=2,codigo_estadoconservacao=2 where exercicio=2019 and cadastro=@cadastro"
                ' Deleting first makes the four pairs below the property's only points for the
                ' exercise.
                DeletaPontos(2019, cadastro)
                gravar_pontos(2019, cadastro, 1, 7)
                gravar_pontos(2019, cadastro, 2, 10)
                gravar_pontos(2019, cadastro, 3, 17)
                gravar_pontos(2019, cadastro, 4, 21)
            Else
                str_update = "update tb_cadastro_iptu set edificacao = @edificacao where exercicio=2019 and cadastro=@cadastro"
            End If

            adapters = Nothing
            ' Both update texts take the same two parameters; the filter matches every record of
            ' that cadastro in the exercise, not only the ones counted above.
            Dim dam_vencido As New SqlCommand("", conn)
            dam_vencido.CommandText = str_update
            dam_vencido.Parameters.Add("@edificacao", SqlDbType.Decimal).Value = edificacao
            dam_vencido.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If conn.State = ConnectionState.Closed Then conn.Open()
            dam_vencido.ExecuteNonQuery()
            dam_vencido = Nothing
            conn.Close()

            My.Application.DoEvents()
        Next
        MsgBox("Final da Operação ", MsgBoxStyle.Information, "Geração de Dados")
    End Sub
    ''' <summary>
    ''' Copies the property's current rows into tb_cadastro_iptu_alteracoes, putting the server time
    ''' and WkCodUsuario in place of data_cadastramento and usuario, then copies its point rows into
    ''' tb_cadastro_iptu_pontos_alteracoes with the server time. If no row matches, nothing is
    ''' copied.
    ''' </summary>
    Public Sub GravarTabelaAlteracao(ByVal exercicio As Integer, ByVal cadastro As Double)

        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "INSERT INTO tb_cadastro_iptu_alteracoes(exercicio,cadastro,inscricao,unidade,codigo_tipoimovel,registro_cartorio,data_construcao,contribuinte,compromissario,codigo_logradouro,numero,codigo_setor,complemento,bairro,loteamento,quadra,lote_inscricao,lote_escritura,uf,cidade,cep,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,telefone_contato,desconto_valorvenal,desconto_iptu,desconto_tsu,codigo_isencao,terreno,fracao_terreno,edificacao,edificacao_unidade,testada_imovel,testada_taxa,topografia,pedologia,frente,codigo_tipodeconstrucao,codigo_estadoconservacao,cod_contrib_compromissario,valor_venal_predial,valor_venal_territorial,data_cadastramento,usuario,secao,face,codigocompromissario,inativo) SELECT exercicio,cadastro,inscricao,unidade,codigo_tipoimovel,registro_cartorio,data_construcao,contribuinte,compromissario,codigo_logradouro,numero,codigo_setor,complemento,bairro,loteamento,quadra,lote_inscricao,lote_escritura,uf,cidade,cep,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,telefone_contato,desconto_valorvenal,desconto_iptu,desconto_tsu,codigo_isencao,terreno,fracao_terreno,edificacao,edificacao_unidade,testada_imovel,testada_taxa,topografia,pedologia,frente,codigo_tipodeconstrucao,codigo_estadoconservacao,cod_contrib_compromissario,valor_venal_predial,valor_venal_territorial,GETDATE(),@usuario,secao,face,codigocompromissario,inativo  FROM tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro"
        cmd.Parameters.AddWithValue("@usuario", WkCodUsuario)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

        ' Reuses the same command, so @exercicio and @cadastro are still bound; @usuario is sent
        ' along but this text does not reference it.
        cmd.CommandText = "INSERT INTO tb_cadastro_iptu_pontos_alteracoes(exercicio,cadastro,ponto,subponto,data_alteracao) SELECT exercicio,cadastro,ponto,subponto,GETDATE() FROM tb_cadastro_iptu_pontos where exercicio = @exercicio and cadastro = @cadastro"
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()


    End Sub
    ''' <summary>
    ''' For DAM detail lines whose parent DAM is due within the TxtDataIni to TxtDataFin range,
    ''' picks lines paid after their own due date that carry correction but no penalty or interest.
    ''' It recomputes the penalty and interest that delay would have produced and passes their sum
    ''' to atualizavalorDesc as a discount.
    ''' </summary>
    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        Dim str_sql As String
        Dim ds As New DataSet()
        str_sql = ""
        Dim id As Double = 0
        Dim contribuinte As Double = 0
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim vencimento As Date
        Dim vencimento_dam As Date
        Dim valor As Decimal = 0.0
        Dim valor_correcao As Decimal = 0.0
        Dim valor_multa As Decimal = 0.0
        Dim valor_juros As Decimal = 0.0
        Dim multa As Decimal = 0.0
        Dim juros As Decimal = 0.0

        Dim desconto As Decimal = 0.0
        Dim vlr_devido As Decimal = 0.0
        Dim qtd_dias As Object
        ' The join on id brings each detail line's parent DAM due date; the range includes both
        ' ends and compares date parts only.
        str_sql = "SELECT dbo.tb_dam_detalhes.id, dbo.tb_dam_detalhes.contribuinte, dbo.tb_dam_detalhes.sistema, dbo.tb_dam_detalhes.seqsistema, dbo.tb_dam_detalhes.ano, dbo.tb_dam_detalhes.mes, dbo.tb_dam_detalhes.parcela, dbo.tb_dam_detalhes.cddivida, dbo.tb_dam_detalhes.cdsubdivida, dbo.tb_dam_detalhes.valor, dbo.tb_dam_detalhes.vencimento, dbo.tb_dam_detalhes.valor_correcao, dbo.tb_dam_detalhes.valor_multa, dbo.tb_dam_detalhes.valor_juros, dbo.tb_dam_detalhes.valor_sugerido, dbo.tb_dam.vencimento_dam FROM dbo.tb_dam_detalhes INNER JOIN dbo.tb_dam ON dbo.tb_dam_detalhes.id = dbo.tb_dam.id where  dbo.tb_dam.vencimento_dam between @dataini and @datafin"
        Dim adapters As New SqlDataAdapter(str_sql, conn)
        adapters.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = TxtDataIni.Value.Date
        adapters.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = TxtDataFin.Value.Date
        adapters.Fill(ds)
        For Each rw As DataRow In ds.Tables(0).Rows
            id = rw("id")
            contribuinte = rw("contribuinte")
            sistema = rw("sistema")
            seqsistema = rw("seqsistema")
            ano = rw("ano")
            mes = rw("mes")
            parcela = rw("parcela")
            cddivida = rw("cddivida")
            cdsubdivida = rw("cdsubdivida")
            vencimento = rw("vencimento")
            vencimento_dam = rw("vencimento_dam")
            valor = rw("valor")
            valor_correcao = rw("valor_correcao")
            valor_multa = rw("valor_multa")
            valor_juros = rw("valor_juros")


            ' VB's And evaluates every operand, and all four conditions must hold. Example: valor
            ' 100, correction 5, line due on the 1st and DAM due on the 10th gives vlr_devido 105
            ' and a 9-day delay.
            If vencimento_dam > vencimento And valor_multa = 0 And valor_juros = 0 And valor_correcao > 0 Then
                vlr_devido = valor + valor_correcao

                '-------------------------Verificando se a Multa foi Paga

                qtd_dias = DateDiff(DateInterval.Day, vencimento, vencimento_dam)

                ' Short delays after a weekend due date are reduced: a Sunday (Weekday 1) drops
                ' one day and a Saturday (Weekday 7) drops two, floored at 0. Example: due
                ' Saturday with the DAM due Monday gives 2 days, reduced to 0.
                If qtd_dias <= 2 Then
                    Dim dia_semana As Integer = Weekday(vencimento)

                    If dia_semana = 1 Then 'domingo
                        qtd_dias = qtd_dias - 1
                    End If

                    If dia_semana = 7 Then 'sabado
                        qtd_dias = qtd_dias - 2
                        If qtd_dias < 0 Then qtd_dias = 0
                    End If
                End If

                ' The penalty is computed on principal plus correction and then added to
                ' vlr_devido, which becomes the base for the interest step.
                multa = objGeral.CalculaMulta(vencimento, vencimento_dam, vlr_devido, qtd_dias, "S", 0, valor,, cddivida)
                vlr_devido = vlr_devido + multa

                ' When WkAcumulaMulta starts with 1, interest is computed on vlr_devido minus
                ' multa, back to principal plus correction; otherwise the base includes the
                ' penalty.
                If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                    juros = objGeral.CalculaJuros(vencimento, vencimento_dam.Date, vlr_devido - multa, qtd_dias, "S", 0,, cddivida)
                Else
                    juros = objGeral.CalculaJuros(vencimento, vencimento_dam, vlr_devido, qtd_dias, "S", 0,, cddivida)
                End If

                ' Example: multa 2.10 and juros 0.95 send a discount of 3.05 for this line.
                desconto = multa + juros

                atualizavalorDesc(id, rw("contribuinte"), rw("sistema"), rw("seqsistema"), rw("ano"), rw("mes"), rw("parcela"), rw("cddivida"), rw("cdsubdivida"), desconto)
            End If


            My.Application.DoEvents()
        Next
        MsgBox("Final da geração!", MsgBoxStyle.Information, "Redução da Multa")
    End Sub
End Class
