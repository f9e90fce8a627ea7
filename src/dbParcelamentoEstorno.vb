Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Public Class dbParcelamentoEstorno

    ''' <summary>
    ''' The fields from here down hold the taxpayer and address data of the most recent lookup.
    ''' BuscaDadosAgua, BuscaDadosFiscal, BuscaDadosIptu and BuscaContribuinteParc overwrite them.
    ''' endereco_parcelado resets them first and reads back only endereco and razao_social.
    ''' </summary>
    Dim cpf_cnpj As String = ""
    Dim rg_inscrestadual As String = ""
    Dim endereco As String = ""
    Dim bairro As String = ""
    Dim complemento As String = ""
    ''' <summary>
    ''' cidade and estado are Integer, but the lookups assign row values and ToString results to
    ''' them, so Visual Basic's implicit conversion turns those values into numbers.
    ''' </summary>
    Dim cidade As Integer = 0
    Dim estado As Integer = 0
    Dim cep As String = ""
    Dim setor As String = ""
    Dim quadra As String = ""
    Dim lote As String = ""
    Dim razao_social As String = ""

    ''' <summary>
    ''' Marks one agreement in tb_parcelamento as reversed. It stamps the exclusion date, stores the
    ''' global WkCodUsuario as the excluding user and sets estorno to 'Sim'. Consulta only lists
    ''' rows whose data_exclusao is null, so a reversed agreement drops out of the overdue list.
    ''' Returns "" on success and "Erro" on any exception; the caller has to test the string.
    ''' </summary>
    Public Function atualizaParcelamento(id As Integer, data_exclusao As Date)
        Dim comm As New System.Data.SqlClient.SqlCommand("", conn)
        Try
            ' The shared conn is opened only when closed and is closed again after the command.
            ' Every write method in this class follows this pattern, so each statement commits on
            ' its own.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm.Connection = conn
            comm.CommandText = "update tb_parcelamento set data_exclusao = @data_exclusao,usuario_exclusao = @usuario_exclusao,estorno = 'Sim' where id = " & id
            comm.Parameters.Add("@data_exclusao", SqlDbType.Date).Value = data_exclusao
            comm.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
            comm.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the original debts that were folded into an agreement and spends valor_pago across
    ''' them in the order ano, mes, parcela, cddivida, cdsubdivida. Debts fully covered by the
    ''' payment get no new row. The debt where the payment runs out is re-created for its unpaid
    ''' remainder. Every later debt is re-created at full value. New rows use cdsubdivida + 1 and
    ''' copy the tb_cadastro_financeiro_seq breakdown to that same key. Returns "" or "Erro".
    ''' </summary>
    Public Function VoltarDebitosOrigem(sistema As Integer, cadastro As Double, cddivida_parc As Integer, cdsubdivida_parc As Integer, data_parcelamento As Date, ByVal valor_pago As Decimal)
      
        Try
            ' tv is the payment still to be spent, tf is the unpaid part of the current debt, tm
            ' is that debt's full value, and ts is the sum of the newly copied breakdown rows.
            Dim tv As Decimal = valor_pago
            Dim ts As Decimal = 0
            Dim tf As Decimal = 0
            Dim tm As Decimal = 0
            Dim diferencap As Decimal = 0

            Dim dt As New System.Data.DataSet
            ' Only rows tied to this agreement are read: same sistema and cadastro, the
            ' agreement's cddivida_parc/cdsubdivida_parc and its exact data_parcelamento.
            Dim da As New SqlDataAdapter("SELECT * from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@cadastro and cddivida_parc=@cddivida_parc and cdsubdivida_parc=@cdsubdivida_parc and data_parcelamento=@data_parcelamento order by ano,mes,parcela,cddivida,cdsubdivida", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            da.SelectCommand.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            da.SelectCommand.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            da.Fill(dt)
            For Each dr As DataRow In dt.Tables(0).Rows
                If tv > 0 Then
                    ' Worked case: valor_pago 150 against debts of 100, 80 and 50. The 100 is
                    ' covered and tv drops to 50. The 80 falls to the Else branch with tf 30. The
                    ' 50 arrives with tv 0 and is restored whole.
                    If tv >= dr("valor") Then
                        tv = tv - dr("valor")
                    Else
                        ' The payment ends inside this debt. tf is what remains unpaid, and tv
                        ' becomes 0 so every following row takes the outer Else branch.
                        tm = dr("valor")
                        tf = dr("valor") - tv
                        tv = 0
                        ' opcp is the unpaid share of this debt as a percentage with two decimals.
                        ' With tm 80 and tf 30 it is 37.5. With tm 30 and tf 10 it is 33.33.
                        Dim opcp As Decimal = Math.Round(((tf * 100) / tm), 2)
                        ' data_inscricao_divida is a String parameter, so Date.Now is passed as
                        ' its text form. GravarFinanceiroInclusao converts it back to a date.
                        If GravarFinanceiroInclusao(dr("contribuinte"), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida") + 1, tf, dr("vencimento"), Date.Now, Date.Now, 0) <> "" Then Return "Erro"
                        If GravarFinanceiroSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), opcp) <> "" Then Return "Erro"
                        ' Each copied breakdown value is rounded separately, so the sum can miss
                        ' tf. With three rows of 10 at 33.33%, each copy is 3.33, so ts is 9.99
                        ' against a tf of 10.
                        ts = SomaValorSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida") + 1)
                        If ts <> tf Then
                            ' diferencap is ts - tf. In the example above it is -0.01, and because
                            ' AlterarFinanceiroSeq subtracts it, a negative difference raises a
                            ' value. The call passes the + 1 key used for the copies.
                            diferencap = ts - tf
                            AlterarFinanceiroSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida") + 1, diferencap)
                        End If
                    End If
                Else
                    ' The payment is already used up, so the debt comes back with its full valor.
                    ' Its breakdown is copied with percentage 0, which GravarFinanceiroSeq treats
                    ' as an unscaled copy.
                    If GravarFinanceiroInclusao(dr("contribuinte"), dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida") + 1, dr("valor"), dr("vencimento"), Date.Now, Date.Now, 0) <> "" Then Return "Erro"
                    If GravarFinanceiroSeq(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"), 0) <> "" Then Return "Erro"
                End If
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function


    ''' <summary>
    ''' Applies a rounding correction to a single tb_cadastro_financeiro_seq row of the given key
    ''' through an UPDATE TOP(1) of a row with the highest valor. The row's valor is reduced by
    ''' diferenca, so a negative diferenca increases it. Nothing is returned to the caller.
    ''' </summary>
    Public Sub AlterarFinanceiroSeq(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, diferenca As Decimal)
        Dim tributo As Object = DBNull.Value
        Try
            Dim comm As New System.Data.SqlClient.SqlCommand("Update top(1) tb_cadastro_financeiro_seq set valor = valor - @valor_atual where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and valor = (select max(valor) from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida)", conn)
            comm.Parameters.Add("@valor_atual", SqlDbType.Decimal).Value = diferenca
            comm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            comm.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the total valor of the breakdown rows for one debt key. VoltarDebitosOrigem compares
    ''' this total with the remainder it intended to restore.
    ''' </summary>
    Public Function SomaValorSeq(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)
        'Muito importante pois somado os valores especificos FGD daria diferença acima de 0.01
        Dim valor As Decimal = 0
        Try
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(dt)
            ' SUM always yields one row. When no breakdown rows match, that row holds DBNull,
            ' which becomes 0 here. Any exception also returns 0.
            If dt.Tables.Count > 0 Then
                Dim dr As DataRow
                dr = dt.Tables(0).Rows(0)
                If (Not IsDBNull(dr(0))) Then
                    valor = dr(0)
                Else
                    valor = 0
                End If
            Else
                valor = 0
            End If
            Return valor
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Copies every breakdown row of the given key into the key with cdsubdivida + 1, keeping
    ''' tributo and vencimento. A positive porcentagem scales each valor to valor / 100 *
    ''' porcentagem rounded to two decimals; for example, 80.00 at 37.5 gives 30.00. Zero or a
    ''' negative value copies valor unchanged, so 0 means a full copy, not an empty one.
    ''' </summary>
    Public Function GravarFinanceiroSeq(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, porcentagem As Decimal)
        Dim comm As New System.Data.SqlClient.SqlCommand("", conn)
        Dim sql As String = ""
        Try
            If porcentagem > 0 Then
                sql = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida + 1,tributo,round(valor / 100 * @porcentagem,2),vencimento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            Else
                sql = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,valor,vencimento) select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida + 1,tributo,valor,vencimento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            End If
            comm.CommandText = sql
            comm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' @porcentagem is declared only for the scaled statement, because only that SQL text
            ' references it.
            If porcentagem > 0 Then
                comm.Parameters.Add("@porcentagem", SqlDbType.Decimal).Value = porcentagem
            End If
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro Gravação FinanceiroSeq"
        End Try
    End Function

    ''' <summary>
    ''' Inserts one debt row into tb_cadastro_financeiro with status 'ORI'. VoltarDebitosOrigem uses
    ''' it to re-create a restored debt under cdsubdivida + 1. The caller supplies the value, due
    ''' date and inclusion date. Returns "" on success and "Erro" on failure.
    ''' </summary>
    Public Function GravarFinanceiroInclusao(contribuinte As Integer, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, vencimento As Date, data_inclusao_divida As Date, data_inscricao_divida As String, nossonumero As Integer)
        Dim comm As New System.Data.SqlClient.SqlCommand("", conn)
        Dim lancamento As Integer = 0
        Dim comando As String
        Try
            comando = "INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inclusao_divida,data_inscricao_divida,nossonumero,status) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@data_inclusao_divida,@data_inscricao_divida,@nossonumero,'ORI')"
            comm.CommandText = comando
            comm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            comm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            comm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            comm.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            comm.Parameters.Add("@data_inclusao_divida", SqlDbType.Date).Value = data_inclusao_divida
            ' data_inscricao_divida arrives as text. An empty string is stored as NULL, and any
            ' other text is converted to a date by the Date parameter.
            If data_inscricao_divida = "" Then
                comm.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = DBNull.Value
            Else
                comm.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            End If
            comm.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Closes the still-open installments of one debt in tb_cadastro_financeiro. It writes the same
    ''' date into pagamento and data_cancelamento, so those rows no longer count as unpaid. Rows
    ''' that already have a pagamento are left alone. Returns "" or "Erro".
    ''' </summary>
    Public Function GravaCancelamentoFinan(sistema As Integer, cadastro As String, coddivida As String, codsubdivida As String, data_cancelamento As String)
        Dim comm As New System.Data.SqlClient.SqlCommand("", conn)
        Dim comando As String = ""
        Dim lancamento As Integer
        Try
            comando = "update tb_cadastro_financeiro set pagamento = @data_cancelamento,data_cancelamento=@data_cancelamento where pagamento is null and sistema = @sistema and seqsistema = @cadastro  and cddivida = @coddivida and cdsubdivida = @codsubdivida"
            comm.CommandText = comando
            comm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            If cadastro <> "" Then
                comm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If coddivida <> "" Then
                comm.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                comm.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            ' An empty data_cancelamento binds NULL to both columns, so matching rows keep a null
            ' pagamento.
            If data_cancelamento = "" Then
                comm.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value
            Else
                comm.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            End If
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Does the same on the breakdown table tb_cadastro_financeiro_seq. It sets pagamento and
    ''' data_cancelamento to wdata on every unpaid row of the debt, across all years, months and
    ''' installments. Returns "" or "Erro".
    ''' </summary>
    Public Function CancelarSeq(sistema As Integer, seqsistema As Double, cddivida As Integer, cdsubdivida As Integer, wdata As Date)
        Dim comando As String = ""
        Dim comm As New System.Data.SqlClient.SqlCommand("", conn)
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm.Connection = conn
            comm.CommandText = "update tb_cadastro_financeiro_seq set pagamento=@data,data_cancelamento=@data where sistema = " & sistema & " and seqsistema = " & seqsistema & " and cddivida = " & cddivida & " and cdsubdivida = " & cdsubdivida & " and pagamento is null"
            comm.Parameters.Add("@data", SqlDbType.Date).Value = wdata
            comm.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Sums the principal part of the installments already paid (valor_pago &gt; 0). Each
    ''' installment's principal is its valor minus the agreement charges, with desconto added back.
    ''' For example, valor 120 with correcao 5, multa 2, juros 3, honorario 0 and desconto 0
    ''' contributes 110.
    ''' </summary>
    Public Function SomaValorPago(sistema As Integer, cadastro As Double, cddivida As Integer, cdsubdivida As Integer)
        Try
            Dim valor As Decimal = 0
            Dim dt As New System.Data.DataSet
            Dim da As New SqlDataAdapter("Select sum(valor-(correcao_parcelamento+multa_parcelamento+juros_parcelamento+honorario_parcelamento-desconto_parcelamento)) from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@cadastro and cddivida=@cddivida and cdsubdivida=@cdsubdivida and valor_pago > 0", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(dt)
            ' With no paid installments the SUM is NULL, so dr(0).ToString is "". Assigning "" to
            ' the Decimal throws, and the Catch returns 0. A row with any null charge column drops
            ' out of the SQL SUM.
            For Each dr As DataRow In dt.Tables(0).Rows
                valor = dr(0).ToString
            Next
            Return valor
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Builds a one-line text of the agreement's detail rows from tb_parcelamento_det, each written
    ''' as ano/mes/parcela/cddivida/cdsubdivida followed by " -- ". Two rows give "Débitos:
    ''' Ano/Mês/Parcela/D/SB: 2020/3/1/10/0 -- 2020/4/1/10/0 -- ". Returns "Erro" on failure.
    ''' </summary>
    Public Function LerParcelados(id As Double)
        Try
            Dim retorno As String = "Débitos: Ano/Mês/Parcela/D/SB: "
            Dim dt As New System.Data.DataSet
            Dim da As New SqlDataAdapter("Select * from tb_parcelamento_det where id = @id order by cddivida,cdsubdivida,ano,mes,parcela", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            da.Fill(dt)
            For Each dr As DataRow In dt.Tables(0).Rows
                retorno = retorno & dr("ano").ToString & "/" & dr("mes").ToString & "/" & dr("parcela").ToString & "/" & dr("cddivida").ToString & "/" & dr("cdsubdivida").ToString & " -- "
            Next
            Return retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Resets the filter inputs on the default instance of FrmParcelamentoEstorno.
    ''' </summary>
    Public Sub Limpar()
        FrmParcelamentoEstorno.CmbSistema.SelectedValue = -1
        FrmParcelamentoEstorno.TxtCadastro.Text = ""
        FrmParcelamentoEstorno.TxtDataIni.Text = ""
        FrmParcelamentoEstorno.TxtDataFin.Text = ""
        FrmParcelamentoEstorno.TxtContribuinte.Text = ""
        FrmParcelamentoEstorno.CmbContribuinte.SelectedValue = -1
    End Sub

    ''' <summary>
    ''' Binds the taxpayer combo to tb_contribuinte rows that have no dt_exclusao, sorted by nome,
    ''' with codigo as the value. On failure the combo is left as it was.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New System.Data.SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dt As New System.Data.DataSet
            da.Fill(dt)
            FrmParcelamentoEstorno.CmbContribuinte.DataSource = dt.Tables(0).DefaultView
            FrmParcelamentoEstorno.CmbContribuinte.DisplayMember = "nome"
            FrmParcelamentoEstorno.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" when a taxpayer with this codigo exists and "Erro" when none does. There is no
    ''' Try here, so connection or command errors reach the caller.
    ''' </summary>
    Public Function BuscaContribuinte(codigo As Double)
        Dim comm As New System.Data.SqlClient.SqlCommand("", conn)
        Dim resultado As Integer
        comm.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        resultado = comm.ExecuteScalar
        conn.Close()
        If resultado = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Fills the system combo with items displayed as "codigo - descricao" and valued by codigo. A
    ''' CAST to varchar(max) keeps the whole descricao.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim da As New System.Data.SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim dt As New System.Data.DataSet
            da.Fill(dt)
            FrmParcelamentoEstorno.CmbSistema.DataSource = dt.Tables(0).DefaultView
            FrmParcelamentoEstorno.CmbSistema.DisplayMember = "coluna12"
            FrmParcelamentoEstorno.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills grid with active agreements (data_exclusao null) that have at least one overdue,
    ''' unpaid installment. Each filter argument is applied only when it is not empty. The grid
    ''' shows, for each agreement, how many installments are paid and how many are overdue.
    ''' </summary>
    Public Sub Consulta(grid As DataGridView, datainicial As String, datafinal As String, sistema As String, cadastro As String, contribuinte As String, parcelamento As String)
        Try
            Dim ds As New DataSet()
            Dim strsql As String
            ' Each agreement's installments are the tb_cadastro_financeiro rows with its cadastro,
            ' cddivida_parc and cdsubdivida_parc. When cddivida_parc is 99, rows with sistema 0
            ' count as well. Qtd_Paga counts rows with a pagamento. Qtd_Atraso counts unpaid rows
            ' whose vencimento is before now.
            strsql = "select * from (SELECT tb_parcelamento.id, tb_parcelamento.data_parcelamento, tb_parcelamento.vencimento, tb_parcelamento.qtd_parcela,(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=tb_parcelamento.cadastro and finan.cddivida=tb_parcelamento.cddivida_parc and finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc  and not finan.pagamento is null) as Qtd_Paga,(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=tb_parcelamento.cadastro and finan.cddivida=tb_parcelamento.cddivida_parc and finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc  and finan.pagamento is null and finan.vencimento < getdate()) as Qtd_Atraso, tb_parcelamento.contribuinte, tb_contribuinte.nome, tb_parcelamento.sistema, tb_parcelamento.cadastro, tb_parcelamento.valor, tb_parcelamento.correcao, tb_parcelamento.multa, tb_parcelamento.juros, tb_parcelamento.valor_corrigido, tb_parcelamento.cddivida_parc, tb_parcelamento.cdsubdivida_parc, tb_parcelamento.usuario, tb_parcelamento.data_exclusao, tb_parcelamento.usuario_exclusao FROM tb_parcelamento inner join tb_contribuinte on tb_parcelamento.contribuinte = tb_contribuinte.codigo where not tb_parcelamento.id is null"
            ' Only datainicial switches on the date range, and both bounds are then bound, so
            ' datafinal has to be filled whenever datainicial is.
            If datainicial <> "" Then
                strsql = strsql & " and tb_parcelamento.data_parcelamento BETWEEN @datainicial and @datafinal"
            End If
            If contribuinte <> "" Then
                strsql = strsql & " and tb_parcelamento.contribuinte = @contribuinte"
            End If
            If cadastro <> "" Then
                strsql = strsql & " and tb_parcelamento.cadastro = @cadastro"
            End If
            If sistema <> "" Then
                strsql = strsql & " and tb_parcelamento.sistema = @sistema"
            End If
            If parcelamento <> "" Then
                strsql = strsql & " and tb_parcelamento.id = @parcelamento"
            End If
            ' The query is wrapped as a derived table so the outer WHERE can filter on the
            ' computed Qtd_Atraso column.
            strsql = strsql & " and tb_parcelamento.data_exclusao is null) as tbl where qtd_atraso > 0"
            strsql = strsql & " order by tbl.id"

            Dim cm As New SqlCommand(strsql, conn)
            If datainicial <> "" Then
                ' The filter dates are expected as dd/mm/yyyy and are turned into yyyy-mm-dd by
                ' position. For example, "05/03/2021" becomes "2021-03-05". All filters are bound
                ' as VarChar and converted by SQL Server.
                cm.Parameters.Add("@datainicial", SqlDbType.VarChar).Value = Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2)
                cm.Parameters.Add("@datafinal", SqlDbType.VarChar).Value = Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2)
            End If
            If contribuinte <> "" Then
                cm.Parameters.Add("@contribuinte", SqlDbType.VarChar).Value = contribuinte
            End If
            If cadastro <> "" Then
                cm.Parameters.Add("@cadastro", SqlDbType.VarChar).Value = cadastro
            End If
            If sistema <> "" Then
                cm.Parameters.Add("@sistema", SqlDbType.VarChar).Value = sistema
            End If
            If parcelamento <> "" Then
                cm.Parameters.Add("@parcelamento", SqlDbType.VarChar).Value = parcelamento
            End If
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da As New SqlDataAdapter(cm)
                ds.EnforceConstraints = False
                ' If Fill fails, the message is shown and ds stays without tables. ds.Tables(0)
                ' below then throws, the outer Catch ends the sub, and the grid keeps its previous
                ' data.
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cm.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.RowHeadersVisible = False
            ' Widths and headers are set by index, in the order of the SELECT list: 20 columns,
            ' from id at 0 to usuario_exclusao at 19. Adding or moving a selected column shifts
            ' every label after it.
            grid.Columns(0).Width = 110
            grid.Columns(1).Width = 125
            grid.Columns(2).Width = 80
            grid.Columns(3).Width = 95
            grid.Columns(4).Width = 95
            grid.Columns(5).Width = 80
            grid.Columns(6).Width = 70
            grid.Columns(7).Width = 150
            grid.Columns(8).Width = 70
            grid.Columns(9).Width = 70
            grid.Columns(10).Width = 70
            grid.Columns(11).Width = 70
            grid.Columns(12).Width = 70
            grid.Columns(13).Width = 70
            grid.Columns(14).Width = 110
            grid.Columns(15).Width = 70
            grid.Columns(16).Width = 70
            grid.Columns(17).Width = 80
            grid.Columns(18).Width = 110
            grid.Columns(19).Width = 120

            grid.Columns(0).HeaderText = "Nº Parcelamento"
            grid.Columns(1).HeaderText = "Data Parcelamento"
            grid.Columns(2).HeaderText = "Vencimento"
            grid.Columns(3).HeaderText = "Qtd Parcelas"
            grid.Columns(4).HeaderText = "Parcelas Pg."
            grid.Columns(5).HeaderText = "em atraso"
            grid.Columns(6).HeaderText = "Contribuinte"
            grid.Columns(7).HeaderText = "Nome"
            grid.Columns(8).HeaderText = "Sistema"
            grid.Columns(9).HeaderText = "Cadastro"
            grid.Columns(10).HeaderText = "Valor"
            grid.Columns(11).HeaderText = "Correção"
            grid.Columns(12).HeaderText = "Multa"
            grid.Columns(13).HeaderText = "Juros"
            grid.Columns(14).HeaderText = "Valor Corrigido"
            grid.Columns(15).HeaderText = "cddivida_parc"
            grid.Columns(16).HeaderText = "cdsubdivida_parc"
            grid.Columns(17).HeaderText = "Usuário"
            grid.Columns(18).HeaderText = "Data Exclusão"
            grid.Columns(19).HeaderText = "Usuário Exclusão"
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Builds a reference text for an agreement: "Ref. Contrib\Imovel: End.: " followed by the
    ''' address, " - " and the company name when one exists. It first clears the shared fields, then
    ''' fills them from the record chosen by sistema. sistema 1 reads tb_cadlig_agua, 2 reads
    ''' tb_cadastro_iptu for the global WkExercicio, 3 and 4 read tb_cadastro_fiscal, and 6 reads
    ''' the taxpayer record itself.
    ''' </summary>
    Public Function endereco_parcelado(contribuinte As Double, sistema As Integer, seqsistema As String)

        ' The reset stops one agreement's data from showing under another. For a sistema with no
        ' branch, or an empty seqsistema for systems 1 to 4, endereco stays "" and the text ends
        ' in "End.:  - ".
        endereco = ""
        bairro = ""
        complemento = ""
        cidade = 0
        estado = 0
        cep = ""
        setor = ""
        quadra = ""
        lote = ""
        razao_social = ""

        Try
            If seqsistema <> "" Then
                If sistema = 1 Then
                    ' seqsistema is text here and is converted to the Double parameter of the
                    ' lookup. Text that is not numeric throws, and the Catch below returns "".
                    BuscaDadosAgua(seqsistema)
                End If
                If sistema = 2 Then
                    BuscaDadosIptu(WkExercicio, seqsistema)
                End If
                If sistema = 3 Or sistema = 4 Then
                    BuscaDadosFiscal(seqsistema)
                End If
            End If

            ' sistema 6 ignores seqsistema and looks the taxpayer up by the contribuinte code.
            If sistema = 6 Then

                BuscaContribuinteParc(contribuinte)

            End If
            ' BuscaDadosIptu has no handler and BuscaContribuinteParc rethrows, so their errors
            ' land in this Catch and the whole text becomes "".
            Return "Ref. Contrib\Imovel: End.: " & endereco & " - " & razao_social
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Fills grid with the detail rows of one agreement from tb_parcelamento_det, ordered by
    ''' cddivida, cdsubdivida, ano and parcela. The 14 columns are sized and labelled by index, in
    ''' the order of the SELECT list.
    ''' </summary>
    Public Sub DetalhamentoParcelamento(grid As DataGridView, parcelamento As String)
        Try
            Dim ds As New DataSet()
            Dim strsql As String
            strsql = "SELECT tb_parcelamento_det.id, tb_parcelamento_det.sistema, tb_parcelamento_det.cadastro, tb_parcelamento_det.ano, tb_parcelamento_det.mes, tb_parcelamento_det.parcela, tb_parcelamento_det.cddivida, tb_parcelamento_det.cdsubdivida, tb_parcelamento_det.vencimento, tb_parcelamento_det.valor, tb_parcelamento_det.correcao, tb_parcelamento_det.multa, tb_parcelamento_det.juros,tb_parcelamento_det.valor_corrigido from tb_parcelamento_det where tb_parcelamento_det.id= @parcelamento"
            strsql = strsql & " order by tb_parcelamento_det.cddivida,tb_parcelamento_det.cdsubdivida,tb_parcelamento_det.ano,tb_parcelamento_det.parcela"

            Dim cm As New SqlCommand(strsql, conn)
            cm.Parameters.Add("@parcelamento", SqlDbType.VarChar).Value = parcelamento
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da As New SqlDataAdapter(cm)
                ' The adapter wraps this same command, so the 240-second timeout still applies to
                ' the Fill below even though it is set after the adapter is created.
                cm.CommandTimeout = 240
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cm.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.RowHeadersVisible = False

            grid.Columns(0).Width = 110
            grid.Columns(1).Width = 110
            grid.Columns(2).Width = 110
            grid.Columns(3).Width = 50
            grid.Columns(4).Width = 40
            grid.Columns(5).Width = 60
            grid.Columns(6).Width = 70
            grid.Columns(7).Width = 70
            grid.Columns(8).Width = 80
            grid.Columns(9).Width = 70
            grid.Columns(10).Width = 70
            grid.Columns(11).Width = 70
            grid.Columns(12).Width = 70
            grid.Columns(13).Width = 100
            grid.Columns(0).HeaderText = "Nº Parcelamento"
            grid.Columns(1).HeaderText = "Sistema"
            grid.Columns(2).HeaderText = "Cadastro"
            grid.Columns(3).HeaderText = "Ano"
            grid.Columns(4).HeaderText = "Mês"
            grid.Columns(5).HeaderText = "Parcela"
            grid.Columns(6).HeaderText = "cddivida"
            grid.Columns(7).HeaderText = "cdsubdivida"
            grid.Columns(8).HeaderText = "Vencimento"
            grid.Columns(9).HeaderText = "Valor"
            grid.Columns(10).HeaderText = "Correção"
            grid.Columns(11).HeaderText = "Multa"
            grid.Columns(12).HeaderText = "Juros"
            grid.Columns(13).HeaderText = "Valor Corrigido"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the shared fields from the first tb_cadlig_agua row of the cadastro. CPF/CNPJ and RG
    ''' come from the linked taxpayer. The address is the street name from BuscaLogradouro plus ",
    ''' N.º " and the number. If no row exists, Rows(0) throws, a message box shows the exception,
    ''' and the fields keep their reset values.
    ''' </summary>
    Public Sub BuscaDadosAgua(cadastro As Double)

        Try
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(dt)
            Dim dr As DataRow
            dr = dt.Tables(0).Rows(0)

            cpf_cnpj = BuscaCPFCNPJContribuinte(dr("contribuinte"))
            rg_inscrestadual = BuscaRGContribuinte(dr("contribuinte"))
            endereco = BuscaLogradouro(dr("cod_logradouro")) & ", N.º " & dr("numero").ToString
            bairro = dr("bairro").ToString
            complemento = dr("complemento").ToString
            ' cidade and uf are assigned only when not null, so a null leaves the 0 set by
            ' endereco_parcelado.
            If Not IsDBNull(dr("cidade")) Then
                cidade = dr("cidade").ToString()
            End If
            If Not IsDBNull(dr("uf")) Then
                estado = dr("uf").ToString
            End If
            cep = dr("cep").ToString
            setor = dr("cod_setor").ToString
            quadra = dr("quadra").ToString
            lote = dr("lote").ToString
            razao_social = ""

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the shared fields from the first tb_cadastro_fiscal row of the cadastro. The
    ''' taxpayer's CPF/CNPJ and RG are read first as fallbacks. The record's own cpfcnpj and
    ''' inscr_estadual replace them when present. This is the only lookup that sets razao_social,
    ''' and it clears setor, quadra and lote.
    ''' </summary>
    Public Sub BuscaDadosFiscal(cadastro As Double)

        Try
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(dt)
            Dim dr As DataRow
            dr = dt.Tables(0).Rows(0)

            cpf_cnpj = BuscaCPFCNPJContribuinte(dr("contribuinte"))
            If Not IsDBNull(dr("cpfcnpj")) Then
                cpf_cnpj = dr("cpfcnpj")
            End If
            rg_inscrestadual = BuscaRGContribuinte(dr("contribuinte"))
            If Not IsDBNull(dr("inscr_estadual")) Then
                rg_inscrestadual = dr("inscr_estadual")
            End If
            endereco = BuscaLogradouro(dr("logradouro")) & ", N.º " & dr("numero").ToString
            bairro = dr("bairro").ToString
            complemento = dr("complemento").ToString
            If Not IsDBNull(dr("cidade")) Then
                cidade = dr("cidade")
            End If
            If Not IsDBNull(dr("uf")) Then
                estado = dr("uf")
            End If
            cep = dr("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = dr("razaosocial").ToString

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the shared fields from the tb_cadastro_iptu row for the given exercise and cadastro.
    ''' There is no handler, so a missing row or a failed query throws to the caller. cep is never
    ''' assigned here and keeps whatever value it had before.
    ''' </summary>
    Public Sub BuscaDadosIptu(exercicio As Integer, cadastro As Double)

        Dim dt As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.Fill(dt)
        Dim dr As DataRow
        dr = dt.Tables(0).Rows(0)

        cpf_cnpj = BuscaCPFCNPJContribuinte(dr("contribuinte"))
        rg_inscrestadual = BuscaRGContribuinte(dr("contribuinte"))
        endereco = BuscaLogradouro(dr("codigo_logradouro").ToString) & ", N.º " & dr("numero").ToString
        ' bairro is overwritten only when the row has a value, so a null keeps the earlier value.
        If Not IsDBNull(dr("bairro")) Then
            bairro = dr("bairro").ToString
        End If
        complemento = dr("complemento").ToString
        If Not IsDBNull(dr("cidade")) Then
            cidade = dr("cidade").ToString
        End If
        If Not IsDBNull(dr("uf")) Then
            estado = dr("uf").ToString
        End If
        setor = dr("codigo_setor").ToString
        quadra = dr("quadra").ToString
        lote = dr("lote_inscricao").ToString
        razao_social = ""


    End Sub

    ''' <summary>
    ''' Returns the taxpayer's nome, "" when nome is null, and "Erro" when the code is not found or
    ''' the query fails.
    ''' </summary>
    Public Function BuscaNomeContribuinte(Contribuinte As Integer)
        Try
            Dim nome As String
            nome = ""
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(dt)
            Dim dr As DataRow
            dr = dt.Tables(0).Rows(0)
            If Not IsDBNull(dr("nome")) Then
                nome = dr("nome").ToString
            End If
            Return nome
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the taxpayer's document: cpf by default, replaced by cnpj when cnpj is not null and
    ''' not empty. Returns "" on failure.
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(Contribuinte As Integer)
        Try
            Dim cpfcnpj As String
            cpfcnpj = ""
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(dt)
            Dim dr As DataRow
            dr = dt.Tables(0).Rows(0)
            If Not IsDBNull(dr("cpf")) Then
                cpfcnpj = dr("cpf").ToString
            End If
            ' And evaluates both sides. DBNull.ToString gives "", so the right side does not throw
            ' on a null cnpj.
            If Not IsDBNull(dr("cnpj")) And dr("cnpj").ToString <> "" Then
                cpfcnpj = dr("cnpj").ToString
            End If
            Return cpfcnpj
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the taxpayer's rg, or "" when it is null, when the code is not found, or when the
    ''' query fails.
    ''' </summary>
    Public Function BuscaRGContribuinte(Contribuinte As Integer)
        Try
            Dim rg As String
            rg = ""
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(dt)
            Dim dr As DataRow
            dr = dt.Tables(0).Rows(0)
            If Not IsDBNull(dr("rg")) Then
                rg = dr("rg").ToString
            End If
            Return rg
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Used for sistema 6. It fills every shared field from the tb_contribuinte row, using the same
    ''' cpf-then-cnpj rule as BuscaCPFCNPJContribuinte. The street here is the stored logradouro
    ''' text, not a code to look up. Errors are rethrown to endereco_parcelado.
    ''' </summary>
    Public Sub BuscaContribuinteParc(Contribuinte As Integer)
        Try
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(dt)
            Dim dr As DataRow
            dr = dt.Tables(0).Rows(0)
            If Not IsDBNull(dr("rg")) Then
                rg_inscrestadual = dr("rg").ToString
            End If
            If Not IsDBNull(dr("cpf")) Then
                cpf_cnpj = dr("cpf").ToString
            End If
            If Not IsDBNull(dr("cnpj")) And dr("cnpj").ToString <> "" Then
                cpf_cnpj = dr("cnpj").ToString
            End If
            endereco = dr("logradouro").ToString & ", N.º " & dr("numero").ToString
            bairro = dr("bairro").ToString
            complemento = dr("complemento").ToString
            If Not IsDBNull(dr("cidade")) Then
                cidade = dr("cidade").ToString
            End If
            If Not IsDBNull(dr("uf")) Then
                estado = dr("uf").ToString
            End If
            cep = dr("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = ""
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the name of a street that has no dt_exclusao. When no street matches, or the query
    ''' fails, it returns "Erro", and the callers concatenate that word into endereco.
    ''' </summary>
    Public Function BuscaLogradouro(codigo As Integer)
        Try
            Dim logradouro As String
            logradouro = ""
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select nome from tb_logradouro where dt_exclusao is null and codigo = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(dt)
            Dim dr As DataRow
            dr = dt.Tables(0).Rows(0)
            If Not IsDBNull(dr("nome")) Then
                logradouro = dr("nome").ToString
            End If
            Return logradouro
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
