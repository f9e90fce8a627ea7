' Builds a ranking of the largest payers for the current user: it fills the form's combo boxes,
' reads paid installments from tb_cadastro_financeiro for a payment period plus optional filters,
' and copies each one into tb_consulta_debito tagged with WkCodUsuario. A second pass groups those
' staged rows by contributor, sums them, keeps the top N or those inside a value range, and shows
' them in GridItens with a ticked box. The shown contributors are marked parcelado 'S' with a
' sequence number, and the user's unmarked rows are then deleted. Calls must run in that order
' (ConsultaDivida, then DeletaDivida or DeletaDividaIntervalor, then deleta for unticked rows),
' and all of them share the connection conn.
Imports System.Data.SqlClient

''' <summary>
''' Works directly on the controls of the default instance FrmMaioresPagadores, so its methods only
''' have effect while that form holds the expected controls and the grid columns named seleciona and
''' contribuinte.
''' </summary>
Public Class dbMaiores_Pagadores


    Protected objGeral As dbGeral

    Public Sub New()
        objGeral = New dbGeral
    End Sub

    ''' <summary>
    ''' Finds the contributor code that owns a registration; sistema 2 is looked up in
    ''' tb_cadastro_iptu for the current exercise WkExercicio, every other system in
    ''' tb_cadastro_financeiro by sistema and seqsistema.
    ''' </summary>
    Function BuscaContribuinteCadastro(ByVal sistema As Integer, seqsistema As Double) As Object

        Dim contribuinte As Integer = 0
        Dim ds_resultado As New DataSet
        Dim dr_contri As DataRow
        Dim da_resultado As SqlDataAdapter
        Dim sql_modifica As String = ""

        ' For sistema 2 the seqsistema argument is used as the IPTU cadastro number, and the
        ' exercise comes from the global WkExercicio rather than from a parameter.
        If sistema = 2 Then
            da_resultado = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            da_resultado.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da_resultado.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            da_resultado = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            da_resultado.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da_resultado.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If
        ' Fill opens conn itself when it is closed and closes it again afterwards, so no explicit
        ' Open is needed here.
        da_resultado.Fill(ds_resultado)

        ' With no matching row the result stays 0; when several rows match, only the first one
        ' returned is used.
        If ds_resultado.Tables(0).Rows.Count > 0 Then
            dr_contri = ds_resultado.Tables(0).Rows(0)
            contribuinte = dr_contri("contribuinte").ToString
        End If

        BuscaContribuinteCadastro = contribuinte

    End Function

    ''' <summary>
    ''' Ticks or unticks the seleciona checkbox on every grid row, so that a following call to
    ''' deleta keeps or discards all contributors at once.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        Dim linha As DataGridViewRow

        For Each linha In FrmMaioresPagadores.GridItens.Rows
            If opcao Then
                linha.Cells("seleciona").Value = True
            Else
                linha.Cells("seleciona").Value = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Resets every filter field and empties the grid, ready for a completely new query.
    ''' </summary>
    Public Sub Limpar()

        FrmMaioresPagadores.TxtConsulta.Text = ""
        FrmMaioresPagadores.TxtContribuinte.Text = ""
        FrmMaioresPagadores.CmbContribuinte.SelectedValue = -1
        FrmMaioresPagadores.CmbSistema.SelectedValue = -1
        FrmMaioresPagadores.TxtCadastro.Text = ""
        FrmMaioresPagadores.TxtAno.Text = ""
        FrmMaioresPagadores.TxtAnoFin.Text = ""
        FrmMaioresPagadores.TxtMes.Text = ""
        FrmMaioresPagadores.TxtParcela.Text = ""
        FrmMaioresPagadores.TxtCodDivida.Text = ""
        FrmMaioresPagadores.TxtCodSubDivida.Text = ""
        FrmMaioresPagadores.TxtRetorno.Text = ""
        FrmMaioresPagadores.GridItens.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Clears only the period and debt filters and the grid, leaving contributor, system, cadastro,
    ''' query and return fields as they are.
    ''' </summary>
    Public Sub Limpar1()

        FrmMaioresPagadores.TxtAno.Text = ""
        FrmMaioresPagadores.TxtAnoFin.Text = ""
        FrmMaioresPagadores.TxtMes.Text = ""
        FrmMaioresPagadores.TxtParcela.Text = ""
        FrmMaioresPagadores.TxtCodDivida.Text = ""
        FrmMaioresPagadores.TxtCodSubDivida.Text = ""
        FrmMaioresPagadores.GridItens.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Returns the description of a tribute for a given exercise, system and tribute code; the
    ''' values are concatenated into the SQL text, which is safe to build only because all three are
    ''' Integer.
    ''' </summary>
    Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As Integer) As Object
        Dim retorno As String

        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "Select descricao from tb_tributos where exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & Tributo
        cmd.Connection = conn

        ' Commands do not open the connection by themselves, so it is opened only when closed and
        ' closed again right after the scalar read.
        If conn.State = ConnectionState.Closed Then conn.Open()

        ' ExecuteScalar yields Nothing when no row matches, so a tribute that does not exist comes
        ' back as Nothing.
        retorno = cmd.ExecuteScalar

        conn.Close()

        Return retorno

    End Function

    ''' <summary>
    ''' Binds CmbContribuinte to the contributors that have no dt_exclusao, ordered by name, with
    ''' the name shown and the code used as SelectedValue.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        ' Any error is swallowed, leaving the combo box unbound and empty instead of stopping the
        ' form.
        Try
            Dim dbLista As SqlDataAdapter
            dbLista = New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)

            Dim table As DataSet = New DataSet()

            dbLista.Fill(table)
            FrmMaioresPagadores.CmbContribuinte.DataSource = table.Tables(0).DefaultView

            FrmMaioresPagadores.CmbContribuinte.DisplayMember = "nome"
            FrmMaioresPagadores.CmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Binds CmbSistema to all systems, showing text like "codigo - descricao" and using codigo as
    ''' SelectedValue.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim dbLista As SqlDataAdapter
            ' A CAST to varchar(max) keeps the whole description in the display text.
            dbLista = New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)

            Dim table As DataSet = New DataSet()

            dbLista.Fill(table)
            FrmMaioresPagadores.CmbSistema.DataSource = table.Tables(0).DefaultView

            FrmMaioresPagadores.CmbSistema.DisplayMember = "coluna12"
            FrmMaioresPagadores.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Checks that a contributor code exists by counting matching rows; it returns "Erro" for a
    ''' count of 0 and an empty string otherwise, so callers test the text rather than a Boolean.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Integer) As Object
        Dim retorno As Integer

        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()

        retorno = cmd.ExecuteScalar

        conn.Close()

        If retorno = 0 Then
            Return "Erro"
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Stages the paid installments matching the filters into tb_consulta_debito, one GravaExtrato
    ''' call per row; each text filter counts as off when empty, while the payment period is always
    ''' required.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal maiores As String, ByVal codigo_geracao As Integer, ByVal data_ini As Date, ByVal data_fin As Date, ByVal ano_final As String)

        ' A VB comparison with Nothing is also true for an empty string; setting it to "" makes
        ' the later <> "" tests treat a missing system as no filter.
        If sistema = Nothing Then
            sistema = ""
        End If

        Dim tem_CDA As Object
        Dim sequencia As Integer = 0
        Dim num_maiores As Integer = 0
        Dim indice As Integer = 0
        Dim valor_multa As Decimal = 0
        Dim valor_juros As Decimal = 0
        Dim valor_correcao As Decimal = 0
        Dim valor_sugerido As Decimal = 0
        Dim valor_pago As Decimal = 0
        Dim eventos_pendentes As Decimal = 0
        Dim inscricao_divida As String = ""
        Dim retorno_gravacao As String = ""

        If maiores <> "" Then
            num_maiores = CInt(maiores)
        End If

        Dim ds_resultado As New DataSet
        Dim sql_modifica As String

        ' The base query starts with "not sistema is null" so every optional clause can simply be
        ' appended as " and ...", and it also guarantees a system value for the CInt conversion in
        ' the loop.
        sql_modifica = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago," _
        & "data_inscricao_divida,valor_cancelado,pagamento," _
        & "data_parcelamento,nossonumero,data_cancelamento,numero_certidao from tb_cadastro_financeiro where not sistema is null"

        If contribuinte <> "" Then
            sql_modifica = sql_modifica & " and contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            sql_modifica = sql_modifica & " and sistema = @sistema"
        End If
        If cadastro <> "" Then
            sql_modifica = sql_modifica & " and seqsistema = @cadastro"
        End If
        ' ano alone gives an exact year, ano together with ano_final gives an inclusive range, and
        ' ano_final alone gives an upper bound only.
        If ano <> "" Then
            If ano_final = "" Then
                sql_modifica = sql_modifica & " and ano = @ano"
            Else
                sql_modifica = sql_modifica & " and ano >= @ano and ano <= @ano_final"
            End If
        Else
            If ano_final <> "" Then
                sql_modifica = sql_modifica & " and ano <= @ano_final"
            End If
        End If
        If mes <> "" Then
            sql_modifica = sql_modifica & " and mes = @mes"
        End If
        If parcela <> "" Then
            sql_modifica = sql_modifica & " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            sql_modifica = sql_modifica & " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            sql_modifica = sql_modifica & " and cdsubdivida = @codsubdivida"
        End If
        ' Only installments actually paid inside the period are kept; BETWEEN also leaves out rows
        ' with a null pagamento, so the CDate of pagamento in the loop always has a value.
        sql_modifica = sql_modifica & " and  pagamento BETWEEN @data_ini and @data_fin and valor_pago > 0 "

        sql_modifica = sql_modifica & " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"

        Try
            Dim da_resultado As New SqlDataAdapter(sql_modifica, conn)

            ' Each parameter is added under the same condition that appended its clause, so the
            ' SQL text and the parameter list stay in step; the string values are converted to Int
            ' or BigInt on execution, and text that is not numeric ends in the "Erro na Consulta!"
            ' message.
            If contribuinte <> "" Then
                da_resultado.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If

            If sistema <> "" Then
                da_resultado.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If

            If cadastro <> "" Then
                da_resultado.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If

            If ano <> "" Then
                da_resultado.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If

            If mes <> "" Then
                da_resultado.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If

            If parcela <> "" Then
                da_resultado.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If

            If coddivida <> "" Then
                da_resultado.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If

            If codsubdivida <> "" Then
                da_resultado.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If

            If ano_final <> "" Then
                da_resultado.SelectCommand.Parameters.Add("@ano_final", SqlDbType.Int).Value = ano_final
            End If

            da_resultado.SelectCommand.Parameters.Add("@data_ini", SqlDbType.Date).Value = data_ini
            da_resultado.SelectCommand.Parameters.Add("@data_fin", SqlDbType.Date).Value = data_fin

            da_resultado.Fill(ds_resultado)
            Dim row As DataRow

            ' The grid is emptied here and is not refilled by this method; it is filled later by
            ' DeletaDivida or DeletaDividaIntervalor.
            FrmMaioresPagadores.GridItens.Rows.Clear()
            For Each row In ds_resultado.Tables(0).Rows

                ' Rows with no paid value on installment 0 are skipped by jumping to the proximo
                ' label at the end of the loop.
                If IsDBNull(row("valor_pago")) And CDbl(row("parcela").ToString) = 0 Then
                    GoTo proximo
                End If

                If IsDBNull(row("valor_pago")) = False Then
                    valor_pago = CDec(row("valor_pago").ToString)
                Else
                    valor_pago = 0
                End If

                If IsDBNull(row("data_inscricao_divida")) = False Then
                    inscricao_divida = row("data_inscricao_divida").ToString
                Else
                    inscricao_divida = ""
                End If

                ' Correction, fine and interest stay at 0 in this method, so the suggested value
                ' equals the paid value; for example, 150.00 paid is stored as 150.00 corrected.
                valor_sugerido = valor_pago + valor_correcao + valor_multa + valor_juros


                ' The payment date is passed in the vencimento position, so GravaExtrato stores it
                ' as both vencimento and pagamento.
                retorno_gravacao = GravaExtrato(CDbl(row("contribuinte").ToString), _
                                         CInt(row("sistema").ToString), _
                                         CDbl(row("seqsistema").ToString), _
                                         CInt(row("ano").ToString), _
                                         CInt(row("mes").ToString), _
                                         CInt(row("parcela").ToString), _
                                         CInt(row("cddivida").ToString), _
                                         CInt(row("cdsubdivida").ToString), _
                                         valor_pago, _
                                         CDate(row("pagamento").ToString), _
                                         valor_correcao, _
                                         valor_multa, _
                                         valor_juros, _
                                         valor_sugerido, _
                                         codigo_geracao, _
                                         tem_CDA)

                ' On the first failed insert, the loop stops; rows already inserted for this user
                ' stay in tb_consulta_debito.
                If retorno_gravacao = "Erro" Then
                    MsgBox("Erro na Geração dos dados, entre em contato com o suporte técnico!")
                    Exit For
                End If
                ' Lets the form process pending messages between inserts so the window stays
                ' responsive on large result sets.
                My.Application.DoEvents()
proximo:
            Next

        Catch ex As Exception
            ' Errors in the query or in converting row values show one generic message; rows
            ' inserted before the error remain staged.
            MsgBox("Erro na Consulta!")
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one staged row for the current user into tb_consulta_debito and returns
    ''' codigo_geracao on success or the text "Erro" on any exception, which ConsultaDivida checks
    ''' for.
    ''' </summary>
    Function GravaExtrato(ByVal contribuinte As Double, _
                         ByVal sistema As Integer, _
                         ByVal seqsistema As Double, _
                         ByVal ano As Integer, _
                         ByVal mes As Integer, _
                         ByVal parcela As Integer, _
                         ByVal cddivida As Integer, _
                         ByVal cdsubdivida As Integer, _
                         ByVal valor As Decimal, _
                         ByVal vencimento As Date, _
                         ByVal valor_correcao As Decimal, _
                         ByVal valor_multa As Decimal, _
                         ByVal valor_juros As Decimal, _
                         ByVal valor_sugerido As Decimal, _
                         ByVal codigo_geracao As Integer, _
                         ByVal nao_cda As Boolean) As Object

        Dim result As Object

        Dim situacao As String = "em Débito"
        Dim localizacao As String = ""

        Try

            localizacao = ""

            ' When nao_cda is True the situation text gains the suffix about no CDA having been
            ' issued; otherwise it is "em Débito".
            If nao_cda Then
                situacao = "em Débito / não emitido CDA!"
            End If

            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_consulta_debito" _
            & "(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros," _
            & "valor_corrigido,endereco_localizacao," _
            & "atualizado_ate,valor_pago,pagamento,parcelado,situacao)" _
            & " VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento" _
            & ",@valor,@correcao,@multa,@juros," _
            & "@valor_corrigido,@endereco_localizacao," _
            & "@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"

            ' Rows are owned by the user in WkCodUsuario, and every later select, update and
            ' delete in this class filters by that user.
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = valor_correcao
            cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = valor_multa
            cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = valor_juros
            cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_sugerido
            cmd.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = localizacao
            ' atualizado_ate records the day of the insert, stored as a Date without time.
            cmd.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = CDate(Now)
            ' The staged valor_pago is always 0 and the amount itself goes into valor, which is
            ' the column that DeletaDivida sums.
            cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = 0
            cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = vencimento
            ' parcelado starts as an empty string rather than NULL, so the "parcelado <> 'S'" test
            ' in deleta_registro matches it and unranked rows can be deleted.
            cmd.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = ""
            cmd.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = situacao

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            cmd = Nothing

            result = codigo_geracao
        Catch ex As Exception
            result = "Erro"
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Removes every tb_consulta_debito row of the given user, clearing the staging area before a
    ''' new generation.
    ''' </summary>
    Public Sub DeletaDados(ByVal id_usuario As Integer, ByVal codigo_geracao As Integer)

        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "delete from tb_consulta_debito" _
                        & " WHERE usuario = " & id_usuario

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Removes the staged rows of one contributor for one user.
    ''' </summary>
    Public Sub DeletaDados_Selecao(ByVal id_usuario As Integer, ByVal contribuinte As Double)

        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "delete from tb_consulta_debito" _
                        & " WHERE usuario = " & id_usuario & " and contribuinte = " & contribuinte

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Deletes the staged rows of each contributor whose seleciona box is unticked, so only ticked
    ''' contributors keep data.
    ''' </summary>
    Public Sub deleta()

        Dim linha As DataGridViewRow
        For Each linha In FrmMaioresPagadores.GridItens.Rows
            ' The value is compared as a Boolean, matching the True set by DeletaDivida and by
            ' MarcarTodos.
            If linha.Cells("seleciona").Value = False Then
                DeletaDados_Selecao(WkCodUsuario, CDbl(linha.Cells("contribuinte").Value))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Ranks the user's staged contributors by the sum of valor, largest first, shows them in the
    ''' grid and keeps only their rows in tb_consulta_debito.
    ''' </summary>
    Public Sub DeletaDivida(tipo As String, devedores As Integer, codigo_geracao As Integer)
        Dim dr_contribuinte As DataRow
        Dim ds_devedores As New DataSet
        Dim da_devedores As SqlDataAdapter
        Dim sql_modifica As String
        Dim nova_linha As DataGridViewRow
        Dim seleciona As DataGridViewCheckBoxCell
        Dim contribuinte As DataGridViewCell
        Dim nome As DataGridViewCell
        Dim total As DataGridViewCell

        Dim num_linha As Double = 0
        Dim sequencia As Integer = 0

        ' A positive devedores limits the ranking with TOP; for example 10 keeps the ten largest
        ' totals, while 0 or less keeps every contributor.
        If devedores > 0 Then
            sql_modifica = "select top " & devedores & " usuario,contribuinte,sum(valor) as total from tb_consulta_debito where usuario = @usuario" _
                & " group by usuario,contribuinte" _
                & " order by total DESC"
        Else
            sql_modifica = "select usuario,contribuinte,sum(valor) as total from tb_consulta_debito where usuario = @usuario" _
              & " group by usuario,contribuinte" _
              & " order by total DESC"
        End If


        Try

            da_devedores = New SqlDataAdapter(sql_modifica, conn)
            da_devedores.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            da_devedores.Fill(ds_devedores)

            ' Cells are added in the order checkbox, contributor code, name, total, which must
            ' match the column order of GridItens.
            FrmMaioresPagadores.GridItens.Rows.Clear()
            For Each dr_contribuinte In ds_devedores.Tables(0).Rows
                nova_linha = New DataGridViewRow

                seleciona = New DataGridViewCheckBoxCell
                seleciona.Value = True
                nova_linha.Cells.Add(seleciona)

                contribuinte = New DataGridViewTextBoxCell
                contribuinte.Value = dr_contribuinte("contribuinte").ToString
                nova_linha.Cells.Add(contribuinte)

                nome = New DataGridViewTextBoxCell
                ' Each name is fetched with a separate query, so one query runs per listed
                ' contributor.
                nome.Value = BuscaNomeContribuinte(dr_contribuinte("contribuinte"))
                nova_linha.Cells.Add(nome)

                total = New DataGridViewTextBoxCell
                total.Value = CDec(dr_contribuinte("total").ToString)
                nova_linha.Cells.Add(total)

                My.Application.DoEvents()

                FrmMaioresPagadores.GridItens.Rows.Add(nova_linha)
                ' Marks all of this contributor's staged rows with parcelado 'S' and a 0-based
                ' sequence number; the third contributor listed gets sequencia 2.
                atualiza_registro(CDbl(dr_contribuinte("contribuinte").ToString), num_linha)
                num_linha = num_linha + 1
            Next

            ' Runs after the loop so that every shown contributor is already marked; the user's
            ' remaining unmarked rows are then deleted.
            deleta_registro(codigo_geracao)

        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try

    End Sub

    ''' <summary>
    ''' Like DeletaDivida, but keeps contributors whose total falls inside an inclusive value range
    ''' instead of a top count.
    ''' </summary>
    Public Sub DeletaDividaIntervalor(tipo As String, valor_inicial As Decimal, valor_final As Decimal, codigo_geracao As Integer)
        Dim dr_contribuinte As DataRow
        Dim ds_devedores As New DataSet
        Dim da_devedores As SqlDataAdapter
        Dim sql_modifica As String
        Dim nova_linha As DataGridViewRow
        Dim seleciona As DataGridViewCheckBoxCell
        Dim contribuinte As DataGridViewCell
        Dim nome As DataGridViewCell
        Dim total As DataGridViewCell

        Dim num_linha As Double = 0
        Dim sequencia As Integer = 0

        ' tipo "valor" sums the original value, while any other tipo sums valor_corrigido; in
        ' ConsultaDivida both are equal because correction, fine and interest stay at 0.
        If tipo = "valor" Then

            sql_modifica = "select usuario,contribuinte,sum(valor) as total from tb_consulta_debito where usuario = @usuario " _
           & " group by usuario,contribuinte" _
           & " having sum(valor) >= @valor_ini and sum(Valor) <= @valor_fin" _
           & " order by total DESC"
        Else

            sql_modifica = "select usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito where usuario = @usuario" _
             & " group by usuario,contribuinte" _
             & " having sum(valor_corrigido) >= @valor_ini and sum(valor_corrigido) <= @valor_fin" _
             & " order by total DESC"
        End If

        Try

            da_devedores = New SqlDataAdapter(sql_modifica, conn)
            da_devedores.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            ' With valor_inicial 100 and valor_final 500, a contributor totalling 500 is kept and
            ' one totalling 500.01 is left out.
            da_devedores.SelectCommand.Parameters.Add("@valor_ini", SqlDbType.Decimal).Value = valor_inicial
            da_devedores.SelectCommand.Parameters.Add("@valor_fin", SqlDbType.Decimal).Value = valor_final
            da_devedores.Fill(ds_devedores)

            FrmMaioresPagadores.GridItens.Rows.Clear()
            For Each dr_contribuinte In ds_devedores.Tables(0).Rows
                nova_linha = New DataGridViewRow

                seleciona = New DataGridViewCheckBoxCell
                seleciona.Value = True
                nova_linha.Cells.Add(seleciona)

                contribuinte = New DataGridViewTextBoxCell
                contribuinte.Value = dr_contribuinte("contribuinte").ToString
                nova_linha.Cells.Add(contribuinte)

                nome = New DataGridViewTextBoxCell
                nome.Value = BuscaNomeContribuinte(dr_contribuinte("contribuinte"))
                nova_linha.Cells.Add(nome)

                total = New DataGridViewTextBoxCell
                total.Value = CDec(dr_contribuinte("total").ToString)
                nova_linha.Cells.Add(total)

                My.Application.DoEvents()

                FrmMaioresPagadores.GridItens.Rows.Add(nova_linha)
                atualiza_registro(CDbl(dr_contribuinte("contribuinte").ToString), num_linha)
                num_linha = num_linha + 1
                nova_linha = Nothing
            Next

            deleta_registro(codigo_geracao)

        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try

    End Sub

    ''' <summary>
    ''' Sets parcelado to 'S' and stores the rank for all of one contributor's staged rows; the
    ''' numbers are joined into the SQL text, and a Double contributor is written in its default
    ''' text form.
    ''' </summary>
    Public Sub atualiza_registro(contribuinte As Double, sequencia As Integer)

        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "update tb_consulta_debito set parcelado = 'S',sequencia=" & sequencia _
                        & " where  contribuinte = " & contribuinte & " and usuario = " & WkCodUsuario

        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Deletes every staged row of the current user that was not marked by atualiza_registro,
    ''' whatever its codigo_geracao.
    ''' </summary>
    Public Sub deleta_registro(codigo_geracao As Integer)

        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "delete from tb_consulta_debito where parcelado <> 'S' and usuario = " & WkCodUsuario

        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Returns a contributor's name, or an empty string when the code is missing, the name is NULL
    ''' or the query fails.
    ''' </summary>
    Function BuscaNomeContribuinte(ByVal codigo As Integer) As Object
        Try
            Dim nome As String = ""
            Dim ds_resultado As New DataSet
            Dim da_resultado As SqlDataAdapter
            Dim dr_resultado As DataRow

            da_resultado = New SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)

            da_resultado.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

            da_resultado.Fill(ds_resultado)

            ' Only the first returned row is used, and a NULL name keeps the initial empty string.
            If ds_resultado.Tables(0).Rows.Count > 0 Then
                dr_resultado = ds_resultado.Tables(0).Rows(0)
                If IsDBNull(dr_resultado("nome")) = False Then
                    nome = dr_resultado("nome").ToString
                End If
            End If
            BuscaNomeContribuinte = nome
        Catch ex As Exception
            BuscaNomeContribuinte = ""
        End Try

    End Function

End Class
