' Builds a per-user list of the largest debtors. ConsultaDivida reads overdue installments from
' tb_cadastro_financeiro using optional filters. When asked, it adds correction, fine and interest
' from dbGeral up to a payment date, and GravaExtrato inserts each row into tb_consulta_debito
' under the current user (WkCodUsuario) and a generation code. DeletaDivida or
' DeletaDividaIntervalor then total those staged rows per contributor, show them in
' FrmMaioresDevedores.GridItens, mark them with parcelado 'S' and delete the rest; deleta later
' removes contributors whose checkbox was cleared. Each database method opens the shared
' connection conn only when it is closed and closes it after its command.
Imports System.Data.SqlClient

Public Class dbMaiores_Devedores
    ''' <summary>
    ''' Provides CalculaCorrecao, CalculaMulta and CalculaJuros, which ConsultaDivida calls for each
    ''' overdue installment.
    ''' </summary>
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Finds the contributor code for a registration. For sistema 2 it looks in tb_cadastro_iptu
    ''' for the current exercise WkExercicio; for any other value it looks in tb_cadastro_financeiro
    ''' by sistema and seqsistema. It returns 0 when no row matches and uses only the first row when
    ''' several match.
    ''' </summary>
    Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim reg As DataRow
        Dim contr As Integer = 0
        Dim ds As New DataSet
        Dim sQuery As String = ""

        If sistema = 2 Then
            Dim da As New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
            da.Fill(ds)

        Else
            Dim da As New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.Fill(ds)
        End If


        If ds.Tables(0).Rows.Count > 0 Then

            reg = ds.Tables(0).Rows(0)

            ' The text of the column is converted implicitly to Integer, so a non-numeric value
            ' raises an error here.
            contr = reg("contribuinte").ToString
        End If

        Return contr


    End Function

    ''' <summary>
    ''' Sets the "seleciona" checkbox of every grid row to opcao. Rows left unchecked are the ones
    ''' deleta later removes from the staging table.
    ''' </summary>
    Sub MarcarTodos(ByVal opcao As Boolean)
        For Each registro As DataGridViewRow In FrmMaioresDevedores.GridItens.Rows
            If opcao = True Then
                registro.Cells("seleciona").Value = True

            Else
                registro.Cells("seleciona").Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resets every filter field and the two combos, sets the due date to now and empties the grid,
    ''' returning the form to its starting state.
    ''' </summary>
    Sub Limpar()
        FrmMaioresDevedores.TxtConsulta.Text = ""
        FrmMaioresDevedores.TxtContribuinte.Text = ""
        FrmMaioresDevedores.TxtVencimento.Value = Now
        FrmMaioresDevedores.CmbContribuinte.SelectedValue = -1
        FrmMaioresDevedores.CmbSistema.SelectedValue = -1
        FrmMaioresDevedores.TxtCadastro.Text = ""
        FrmMaioresDevedores.TxtAno.Text = ""
        FrmMaioresDevedores.TxtAnoFin.Text = ""
        FrmMaioresDevedores.TxtMes.Text = ""
        FrmMaioresDevedores.TxtParcela.Text = ""
        FrmMaioresDevedores.TxtCodDivida.Text = ""
        FrmMaioresDevedores.TxtCodSubDivida.Text = ""
        FrmMaioresDevedores.TxtRetorno.Text = ""
        FrmMaioresDevedores.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' A partial reset: it clears the date, year range, month, installment, debt codes and grid,
    ''' but keeps the contributor, system, registration and query text.
    ''' </summary>
    Sub Limpar1()
        FrmMaioresDevedores.TxtVencimento.Value = Now

        FrmMaioresDevedores.TxtAno.Text = ""
        FrmMaioresDevedores.TxtAnoFin.Text = ""
        FrmMaioresDevedores.TxtMes.Text = ""
        FrmMaioresDevedores.TxtParcela.Text = ""
        FrmMaioresDevedores.TxtCodDivida.Text = ""
        FrmMaioresDevedores.TxtCodSubDivida.Text = ""
        FrmMaioresDevedores.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Returns the tb_tributos description for the given exercise, system and tax code through
    ''' ExecuteScalar; when no row matches, the result is Nothing.
    ''' </summary>
    Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As Integer)
        Dim cmb As New SqlClient.SqlCommand("", conn)
        Dim nome As String
        cmb.CommandText = "Select descricao from tb_tributos where exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & Tributo
        cmb.Connection = conn
        ' Opening only when closed lets the call work whether or not another method left conn
        ' open; the close below runs in both cases.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        nome = cmb.ExecuteScalar
        conn.Close()
        Return nome
    End Function

    ''' <summary>
    ''' Binds CmbContribuinte to contributors that have no dt_exclusao, ordered by name, showing
    ''' nome and using codigo as the value. On any failure it shows a message and leaves the combo
    ''' as it was.
    ''' </summary>
    Sub AlimentaContribuinte()
        Dim da As SqlDataAdapter
        Dim dr As DataSet

        Try
            da = New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            dr = New DataSet
            da.Fill(dr)
            FrmMaioresDevedores.CmbContribuinte.DataSource = dr.Tables(0).DefaultView
            FrmMaioresDevedores.CmbContribuinte.DisplayMember = "nome"
            FrmMaioresDevedores.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub

    Sub AlimentaSistema()
        Dim da As SqlDataAdapter
        Dim dr As DataSet


        Try
            ' The display column joins code and description as "codigo - descricao", so a system
            ' with code 3 appears as "3 - " followed by its description.
            da = New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            dr = New DataSet
            da.Fill(dr)
            FrmMaioresDevedores.CmbSistema.DataSource = dr.Tables(0).DefaultView
            FrmMaioresDevedores.CmbSistema.DisplayMember = "coluna12"
            FrmMaioresDevedores.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub

    ''' <summary>
    ''' Checks whether a contributor code exists by counting matching rows. It returns the string
    ''' "Erro" when the count is 0 and an empty string otherwise, so callers test the result against
    ''' "Erro".
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Integer)
        Dim cmb As New SqlClient.SqlCommand("", conn)
        Dim nome As Integer
        cmb.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmb.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        nome = cmb.ExecuteScalar
        conn.Close()
        If nome = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Fills tb_consulta_debito for one generation run. The WHERE clause is built step by step:
    ''' each filter is appended only when its argument is non-empty, and the matching parameter is
    ''' added under the same condition further down, so placeholders and parameters always line up.
    ''' </summary>
    Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal Todos As Boolean, ByVal Pago As Boolean, ByVal Receber As Boolean, ByVal Pagamento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal ch_divida As Boolean, ByVal maiores As String, ByVal codigo_geracao As Integer, ByVal ano_final As String, ByVal nao_cda As Boolean)

        ' Turns a Nothing system into "" so the "<> """ checks below treat it as "no filter".
        If sistema = Nothing Then sistema = ""

        Dim reg As DataRow
        Dim dc As Integer = 0

        Dim Obs As String = ""

        Dim correcao As Decimal = 0
        Dim valor_sugerido As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim vencimento As Date
        Dim total As Integer = 0
        Dim lbl_juros As Integer = 0

        Dim valor As Decimal = 0
        Dim valor_cancelado As Decimal = 0
        Dim data_inscricao_divida As String = ""

        If maiores <> "" Then
            total = CInt(maiores)
        End If

        Dim ds As New DataSet
        Dim sql As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero,data_cancelamento,numero_certidao from tb_cadastro_financeiro where not sistema is null"

        If contribuinte <> "" Then
            sql = sql & " and contribuinte = @contribuinte"

        End If
        If sistema <> "" Then
            sql = sql & " and sistema = @sistema"
        End If
        If cadastro <> "" Then
            sql = sql & " and seqsistema = @cadastro"

        End If
        ' Year handling: ano alone gives an exact match, ano with ano_final gives an inclusive
        ' range, and ano_final alone gives an upper bound. For example, 2018 and 2020 keep the
        ' years 2018, 2019 and 2020.
        If ano <> "" Then
            If ano_final = "" Then
                sql = sql & " and ano = @ano"
            Else
                sql = sql & " and ano >= @ano and ano <= @ano_final"
            End If
        Else
            If ano_final <> "" Then
                sql = sql & " and ano <= @ano_final"
            End If
        End If
        If mes <> "" Then sql = sql & " and mes = @mes"
        If parcela <> "" Then sql = sql & " and parcela = @parcela"
        If coddivida <> "" Then sql = sql & " and cddivida = @coddivida"
        If codsubdivida <> "" Then sql = sql & " and cdsubdivida = @codsubdivida"
        ' Pago keeps only installments that were paid and were neither put in an installment plan
        ' nor cancelled.
        If Pago = True Then sql = sql & " and not pagamento is null and data_parcelamento is null and data_cancelamento is null"
        ' Receber keeps installments that are unpaid or were paid after the chosen date, and
        ' excludes parcela 0.
        If Receber = True Then sql = sql & " and (pagamento is null OR PAGAMENTO>@pagamento) and parcela > 0"
        If ch_divida = True Then sql = sql & " and not data_inscricao_divida is null"
        ' This filter is always applied: only installments due before the chosen date are read,
        ' because @vencimento and @pagamento are both bound to Pagamento below.
        sql = sql & " and vencimento < @vencimento"
        ' Keeps rows that have no certificate number, where the number is null or zero.
        If nao_cda = True Then
            sql = sql & " and (numero_certidao is null or numero_certidao=0)"
        End If
        ' Sorting by contributor and registration keeps each contributor's installments together
        ' in the staging inserts.
        sql = sql & " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"
        Try

            Dim da As New SqlDataAdapter(sql, conn)
            If contribuinte <> "" Then da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            If sistema <> "" Then da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            If cadastro <> "" Then da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If ano <> "" Then da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            If mes <> "" Then da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            If parcela <> "" Then da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            If coddivida <> "" Then da.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            If codsubdivida <> "" Then da.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            If ano_final <> "" Then da.SelectCommand.Parameters.Add("@ano_final", SqlDbType.Int).Value = ano_final
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = Pagamento
            da.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = Pagamento
            da.Fill(ds)

            FrmMaioresDevedores.GridItens.Rows.Clear()
            For Each reg In ds.Tables(0).Rows

                ' Skips unpaid rows of installment 0; the text of parcela is compared to 0 through
                ' implicit numeric conversion.
                If IsDBNull(reg("valor_pago")) = True And reg("parcela").ToString = 0 Then Continue For
                If Not IsDBNull(reg("valor_cancelado")) Then
                    valor_cancelado = reg("valor_cancelado").ToString
                Else
                    valor_cancelado = 0
                End If

                If Not IsDBNull(reg("valor")) Then
                    valor = reg("valor").ToString
                Else
                    valor = 0
                End If

                If Not IsDBNull(reg("data_inscricao_divida")) Then
                    data_inscricao_divida = reg("data_inscricao_divida").ToString
                Else
                    data_inscricao_divida = ""
                End If
                ' The amount is net of cancellations; for example, 500 with 120 cancelled gives
                ' 380. This net figure is used for the charges and stored as valor.
                valor = valor - valor_cancelado

                ' Charges are calculated only when Receber is set and the chosen date is after the
                ' due date. Otherwise the suggested value equals the net value, and correcao,
                ' multa and juros stay zero.
                If Receber = True Then
                    vencimento = reg("vencimento").ToString
                    If Pagamento > vencimento Then
                        If chcorrecao = True Then
                            correcao = objGeral.CalculaCorrecao(vencimento, Pagamento, valor)
                            valor_sugerido = CDec(valor + correcao)

                        Else
                            valor_sugerido = valor

                        End If
                        ' lbl_juros counts the days late. When the delay is 2 days or less and the
                        ' due date fell on a Sunday (1) or Saturday (7), it is set to 0; for
                        ' example, due on a Saturday and paid on Monday gives 2, then 0. The
                        ' result is passed to CalculaMulta and CalculaJuros.
                        lbl_juros = DateDiff(DateInterval.Day, vencimento, Pagamento)
                        If lbl_juros > 2 Then
                        Else
                            Dim dia_do_mes As Integer = Weekday(vencimento)
                            If dia_do_mes = 1 Or dia_do_mes = 7 Then
                                lbl_juros = 0
                            End If
                        End If
                        If chmulta = True Then
                            ' The fine receives the corrected value as its base and the
                            ' uncorrected net value as its last argument.
                            multa = objGeral.CalculaMulta(vencimento, Pagamento, valor_sugerido, lbl_juros, data_inscricao_divida, 0, valor)
                        Else
                            multa = 0
                        End If
                        valor_sugerido = CDec(valor_sugerido + multa)

                        If chjuros = True Then

                            ' When the first character of WkAcumulaMulta is "1", the interest base
                            ' leaves out the fine. With valor 100, correcao 5 and multa 2, the
                            ' base is 105 instead of 107.
                            If Mid(WkAcumulaMulta, 1, 1) = "1" Then

                                juros = objGeral.CalculaJuros(vencimento, Pagamento, valor_sugerido - multa, lbl_juros, data_inscricao_divida, 0)
                            Else
                                juros = objGeral.CalculaJuros(vencimento, Pagamento, valor_sugerido, lbl_juros, data_inscricao_divida, 0)
                            End If

                        Else
                            juros = 0

                        End If
                        ' At this point the suggested value equals valor + correcao + multa +
                        ' juros.
                        valor_sugerido = CDec(valor_sugerido + juros)
                    Else
                        lbl_juros = 0
                        correcao = 0
                        multa = 0
                        juros = 0
                        valor_sugerido = valor

                    End If


                Else
                    valor_sugerido = valor
                End If

                ' The atualizado_ate date comes from the form's TxtVencimento text, not from
                ' Pagamento. GravaExtrato signals failure by returning "Erro", which stops the
                ' loop.
                Obs = GravaExtrato(CDate(FrmMaioresDevedores.TxtVencimento.Text), reg("contribuinte").ToString, reg("sistema").ToString, reg("seqsistema").ToString, reg("ano").ToString, reg("mes").ToString, reg("parcela").ToString, reg("cddivida").ToString, reg("cdsubdivida").ToString, valor, CDate(reg("vencimento").ToString), correcao, multa, juros, valor_sugerido, codigo_geracao, nao_cda)
                If Obs = "Erro" Then
                    MsgBox("Erro na Geração dos dados, entre em contato com o suporte técnico!")
                    Exit For
                End If


                ' Lets the form repaint and handle user input between inserts, since this loop may
                ' write many rows.
                My.Application.DoEvents()
13:

            Next
        Catch ex As Exception
            MsgBox("Erro na Consulta!")

        End Try

    End Sub

    ''' <summary>
    ''' Inserts one staging row for the current user with valor_pago 0, a null pagamento and an
    ''' empty parcelado. The situacao text gains a note about the certificate when nao_cda is set.
    ''' It returns codigo_geracao on success and "Erro" on any exception; with no declared return
    ''' type, the function returns Object.
    ''' </summary>
    Function GravaExtrato(ByVal atualizado As Date, ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal valor_correcao As Decimal, ByVal valor_multa As Decimal, ByVal valor_juros As Decimal, ByVal valor_sugerido As Decimal, ByVal codigo_geracao As Integer, ByVal nao_cda As Boolean)


        Dim situa As String = "em Débito"
        Dim obs As String = ""
        Try

            obs = ""
            If nao_cda = True Then
                situa = "em Débito / não emitido CDA!"
            End If
            Dim cmb As New SqlClient.SqlCommand("", conn)
            cmb.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"
            cmb.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmb.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
            cmb.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmb.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmb.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmb.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmb.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmb.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmb.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmb.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmb.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmb.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmb.Parameters.Add("@correcao", SqlDbType.Decimal).Value = valor_correcao
            cmb.Parameters.Add("@multa", SqlDbType.Decimal).Value = valor_multa
            cmb.Parameters.Add("@juros", SqlDbType.Decimal).Value = valor_juros
            cmb.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_sugerido
            ' obs is always an empty string here, so endereco_localizacao is stored empty.
            cmb.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = obs
            cmb.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
            cmb.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = 0
            cmb.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
            ' An empty parcelado means "not kept". atualiza_registro later sets it to 'S' for
            ' listed contributors, and deleta_registro deletes the other rows.
            cmb.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = ""
            cmb.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = situa
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmb.ExecuteNonQuery()
            conn.Close()
            cmb = Nothing
            Return codigo_geracao
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Removes every tb_consulta_debito row of the given user, whatever their generation code.
    ''' </summary>
    Sub DeletaDados(ByVal id_usuario As Integer, ByVal codigo_geracao As Integer)
        Dim cmb As New SqlClient.SqlCommand("", conn)
        cmb.CommandText = "delete from tb_consulta_debito WHERE usuario = " & id_usuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmb.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Removes one contributor's staging rows for the given user.
    ''' </summary>
    Sub DeletaDados_Selecao(ByVal id_usuario As Integer, ByVal contribuinte As Double)
        Dim cmb As New SqlClient.SqlCommand("", conn)
        cmb.CommandText = "delete from tb_consulta_debito WHERE usuario = " & id_usuario & " and contribuinte = " & contribuinte
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmb.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' For each grid row whose checkbox is cleared, deletes that contributor's staging rows for the
    ''' current user. Checked rows keep theirs.
    ''' </summary>
    Sub deleta()
        For Each registro As DataGridViewRow In FrmMaioresDevedores.GridItens.Rows
            If registro.Cells("seleciona").Value = False Then
                DeletaDados_Selecao(WkCodUsuario, registro.Cells("contribuinte").Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ranks the current user's staged contributors by the sum of valor when tipo is "valor", and
    ''' by the sum of valor_corrigido otherwise. A positive devedores keeps only the top N; 0 or
    ''' less lists everyone. Cells are added by position, so the grid columns must be in the order
    ''' checkbox, contributor code, name, total for the lookups by "seleciona" and "contribuinte" in
    ''' deleta to find the right values.
    ''' </summary>
    Sub DeletaDivida(ByVal tipo As String, ByVal devedores As Integer, ByVal codigo_geracao As Integer)
        Dim ds As New DataSet
        Dim sql As String
        Dim itens As Double = 0
        Dim Check As DataGridViewCheckBoxCell

        If devedores > 0 Then
            If tipo = "valor" Then
                ' devedores is an Integer, so the text placed after TOP is always a number.
                sql = "select top " & devedores & " usuario,contribuinte,sum(valor) as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte order by total DESC"
            Else
                sql = "select top " & devedores & " usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte order by total DESC"
            End If

        Else
            If tipo = "valor" Then
                sql = "select usuario,contribuinte,sum(valor) as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte order by total DESC"
            Else
                sql = "select usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte order by total DESC"
            End If
        End If
        Try

            Dim da As New SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            da.Fill(ds)

            FrmMaioresDevedores.GridItens.Rows.Clear()
            For Each reg As DataRow In ds.Tables(0).Rows

                Dim GridRow As New DataGridViewRow
                Check = New DataGridViewCheckBoxCell
                Check.Value = True
                GridRow.Cells.Add(Check)

                Dim Cell1 As DataGridViewCell
                Cell1 = New DataGridViewTextBoxCell
                Cell1.Value = reg("contribuinte").ToString
                GridRow.Cells.Add(Cell1)


                Dim Cell2 As DataGridViewCell
                Cell2 = New DataGridViewTextBoxCell
                Cell2.Value = BuscaNomeContribuinte(reg("contribuinte"))
                GridRow.Cells.Add(Cell2)

                Dim Cell3 As DataGridViewCell
                Cell3 = New DataGridViewTextBoxCell
                Cell3.Value = reg("total").ToString
                GridRow.Cells.Add(Cell3)

                My.Application.DoEvents()

                FrmMaioresDevedores.GridItens.Rows.Add(GridRow)
                ' Marks the contributor's rows as kept and stores its rank, counted from 0. The
                ' largest debtor gets 0, the next gets 1, and so on.
                atualiza_registro(reg("contribuinte").ToString, itens)
                itens = itens + 1
                GridRow = Nothing
13:
            Next
            ' Runs only after the whole loop: it deletes the user's rows that were not marked, so
            ' only the listed contributors stay staged. If an exception occurs inside the loop,
            ' this step is skipped.
            deleta_registro(codigo_geracao)
        Catch ex As Exception
            MsgBox("Erro na Consulta!")

        End Try

    End Sub

    ''' <summary>
    ''' Same listing as DeletaDivida, but it keeps contributors whose total lies within an inclusive
    ''' range through HAVING. For example, with the range 1000 to 5000, a total of exactly 1000 is
    ''' kept.
    ''' </summary>
    Sub DeletaDividaIntervalor(ByVal tipo As String, ByVal valor_inicial As Decimal, ByVal valor_final As Decimal, ByVal codigo_geracao As Integer)
        Dim ds As New DataSet
        Dim sql As String
        Dim itens As Double = 0
        Dim Check As DataGridViewCheckBoxCell

        If tipo = "valor" Then
            sql = "select usuario,contribuinte,sum(valor) as total from tb_consulta_debito where usuario = @usuario  group by usuario,contribuinte having sum(valor) >= @valor_ini and sum(Valor) <= @valor_fin order by total DESC"
        Else
            sql = "select usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte having sum(valor_corrigido) >= @valor_ini and sum(valor_corrigido) <= @valor_fin order by total DESC"
        End If

        Try

            Dim da As New SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            da.SelectCommand.Parameters.Add("@valor_ini", SqlDbType.Decimal).Value = valor_inicial
            da.SelectCommand.Parameters.Add("@valor_fin", SqlDbType.Decimal).Value = valor_final
            da.Fill(ds)

            FrmMaioresDevedores.GridItens.Rows.Clear()
            For Each reg As DataRow In ds.Tables(0).Rows

                Dim GridRow As New DataGridViewRow
                Check = New DataGridViewCheckBoxCell
                Check.Value = True
                GridRow.Cells.Add(Check)

                Dim Cell1 As DataGridViewCell
                Cell1 = New DataGridViewTextBoxCell
                Cell1.Value = reg("contribuinte").ToString
                GridRow.Cells.Add(Cell1)


                Dim Cell2 As DataGridViewCell
                Cell2 = New DataGridViewTextBoxCell
                Cell2.Value = BuscaNomeContribuinte(reg("contribuinte"))
                GridRow.Cells.Add(Cell2)

                Dim Cell3 As DataGridViewCell
                Cell3 = New DataGridViewTextBoxCell
                Cell3.Value = reg("total").ToString
                GridRow.Cells.Add(Cell3)

                My.Application.DoEvents()

                FrmMaioresDevedores.GridItens.Rows.Add(GridRow)
                atualiza_registro(reg("contribuinte").ToString, itens)
                itens = itens + 1
                GridRow = Nothing
13:
            Next
            deleta_registro(codigo_geracao)
        Catch ex As Exception
            MsgBox("Erro na Consulta!")

        End Try

    End Sub


    ''' <summary>
    ''' Sets parcelado to 'S' and the rank on every row of this contributor for the current user.
    ''' sequencia receives the Double counter from the caller, converted to Integer.
    ''' </summary>
    Sub atualiza_registro(ByVal contribuinte As Double, ByVal sequencia As Integer)
        Dim cmb As New SqlClient.SqlCommand("", conn)
        cmb.CommandText = "update tb_consulta_debito set parcelado = 'S',sequencia=" & sequencia & " where  contribuinte = " & contribuinte & " and usuario = " & WkCodUsuario

        cmb.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmb.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Deletes the current user's rows whose parcelado is not 'S'. Under SQL comparison rules, rows
    ''' with a NULL parcelado do not satisfy "&lt;&gt;" and stay in the table.
    ''' </summary>
    Sub deleta_registro(ByVal codigo_geracao As Integer)
        Dim cmb As New SqlClient.SqlCommand("", conn)
        cmb.CommandText = "delete from tb_consulta_debito where parcelado <> 'S' and usuario = " & WkCodUsuario

        cmb.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmb.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Returns the contributor's name, or an empty string when the code has no row, the name is
    ''' NULL or any error occurs. The caller's value is converted to Integer on entry.
    ''' </summary>
    Function BuscaNomeContribuinte(ByVal codigo As Integer)
        Dim nome As String = ""
        Try


            Dim ds As New DataSet

            Dim da As New SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

            da.Fill(ds)


            If ds.Tables(0).Rows.Count > 0 Then

                Dim reg As DataRow = ds.Tables(0).Rows(0)

                If IsDBNull(reg("nome")) = False Then nome = reg("nome").ToString
            End If
            Return nome
        Catch ex As Exception
            Return ""

        End Try

    End Function


End Class
