' Backs the FrmCertidaoPositiva form: it loads combos and registration details into its controls,
' counts unpaid installments and records certificates. BuscaDados picks a loader by system code,
' and each loader it calls blanks the detail fields with LimparDados before filling them. Gravar
' inserts the header into tb_certidao_negativa and returns its identity, while the GravaDebito
' methods price each open installment with objGeral's correction, fine and interest routines and
' insert one tb_certidao_positiva row each under an id_certidao. All methods share the connection
' conn and globals such as WkExercicio, and no transaction groups their statements.
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Data.OleDb


Public Class dbCertidaoPositiva
    ''' <summary>
    ''' Supplies CalculaCorrecao, CalculaMulta and CalculaJuros to the three GravaDebito methods;
    ''' one instance is created per dbCertidaoPositiva and reused for every installment.
    ''' </summary>
    Protected objGeral As dbGeral

    Public Sub New()
        objGeral = New dbGeral
    End Sub

    ''' <summary>
    ''' Counts overdue unpaid installments with cddivida = 0 on the registrations linked to the
    ''' given one, trying links in turn until one has a nonzero count. With no active link it
    ''' returns 0; any failure, including an exercicio text that cannot become Boolean, returns the
    ''' string "Erro", so callers get an Object that may hold an Integer or a String.
    ''' </summary>
    Public Function ConsultaDebitoVinculado(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date, ByVal exercicio As String)
        Try
            Dim parid As Double
            Dim tot As Integer = 0
            Dim vincsistema As Integer = sistema
            Dim ds As New DataSet
            Dim ctd_certidao As Double = 0

            ' A link is stored once, in either direction, so the query matches the registration as
            ' origin or as linked side; rows that have a data_exclusao are ignored.
            Dim daExist As New SqlDataAdapter("Select * from tb_vinculo_cadastros where ((sistema_origem=@sistema and cadastro_origem=@cadastro) or (sistema_vinculado=@sistema and cadastro_vinculado=@cadastro)) and data_exclusao is null", conn)
            Dim dsExist As New DataSet()
            daExist.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daExist.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
            ' Fill opens conn for the query and closes it again when it was closed beforehand, so
            ' these lookups need no explicit Open.
            daExist.Fill(dsExist)
            Dim daexistRow As DataRow
            For Each daexistRow In dsExist.Tables(0).Rows
                ' Once a link yields a nonzero count the remaining links are skipped. Example:
                ' links A with 0 debts then B with 2 return 2; links A with 3 then B with 5 return
                ' 3.
                If tot = 0 Then
                    ' sistema is overwritten here, so every link row is compared against
                    ' vincsistema, which keeps the system passed in, and against the cadastro.
                    If CDbl(daexistRow("sistema_origem").ToString) = vincsistema AndAlso CDbl(daexistRow("cadastro_origem").ToString) = seqsistema Then
                        ' Takes the other end of the link. Example: called with system 2,
                        ' registration 100; a row 2/100 → 3/55 gives sistema 3 and registration
                        ' 55, while a row 4/77 → 2/100 falls to the Else and gives sistema 4 and
                        ' 77.
                        sistema = CInt(daexistRow("sistema_vinculado").ToString)
                        ctd_certidao = CDbl(daexistRow("cadastro_vinculado").ToString)
                    Else
                        sistema = CInt(daexistRow("sistema_origem").ToString)
                        ctd_certidao = CDbl(daexistRow("cadastro_origem").ToString)
                    End If

                    Dim sistema1 As Integer = sistema
                    Dim sistema2 As Integer = sistema
                    ' Systems 3 and 4 are searched together with 8: sistema 3 gives the set 3, 8,
                    ' 4 and sistema 4 gives 4, 8, 3. Any other system repeats itself in all three
                    ' parameters, e.g. 1, 1, 1.
                    If sistema = 3 Or sistema = 4 Then
                        sistema1 = 8
                        If sistema = 3 Then
                            sistema2 = 4
                        Else
                            sistema2 = 3
                        End If

                    End If
                    Dim cmd As String = ""
                    ' exercicio is a String read as a Boolean, so VB converts it here (text such
                    ' as "True" or a number). When true every year counts; when false the
                    ' installments of year WkExercicio are left out through @ano.
                    If exercicio Then
                        ' The strict vencimento < @vencimento means an installment due exactly on
                        ' datalimite is not counted, unlike the <= used by ConsultaDebito.
                        cmd = "Select count(*) from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1 or sistema=@sistema2) and seqsistema=@seqsistema and cddivida=0 and pagamento is null and vencimento < @vencimento and parcela > 0"
                    Else
                        cmd = "Select count(*) from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1 or sistema=@sistema2) and seqsistema=@seqsistema and cddivida=0 and pagamento is null and vencimento < @vencimento and parcela > 0 and ano <> @ano"
                    End If
                    Dim da_parc_aux2 As New SqlDataAdapter(cmd, conn)
                    da_parc_aux2.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    da_parc_aux2.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = sistema1
                    da_parc_aux2.SelectCommand.Parameters.Add("@sistema2", SqlDbType.Int).Value = sistema2
                    da_parc_aux2.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = ctd_certidao
                    da_parc_aux2.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
                    ' @ano is added only on the branch whose query names it, matching the choice
                    ' of SQL above.
                    If Not CBool(exercicio) Then
                        da_parc_aux2.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = WkExercicio
                    End If
                    ' ds is created once outside the loop, so each Fill appends its count row to
                    ' the same table; reading the last row picks up this link's count rather than
                    ' an earlier link's.
                    da_parc_aux2.Fill(ds)
                    Dim row As DataRow
                    row = ds.Tables(0).Rows(ds.Tables(0).Rows.Count - 1)
                    tot = CInt(row(0).ToString)
                End If
            Next

            Return tot
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' For every active link of the registration, finds the other side and writes a
    ''' tb_certidao_positiva row for each of its unpaid installments due by datalimite, valued at
    ''' validade. Unlike ConsultaDebitoVinculado there is no stop after the first link and cddivida
    ''' is not filtered. Errors propagate to the caller, and rows inserted before a failure stay in
    ''' place.
    ''' </summary>
    Public Sub GravaDebitoParcelamentoFutVinculado(ByVal id_certidao As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date, ByVal validade As Date)
        Try
            Dim correcao As Decimal
            Dim valor_total As Decimal
            Dim multa As Decimal
            Dim juros As Decimal
            Dim total_dias As Integer
            Dim valor As Decimal
            Dim tipo As String
            Dim parid As Double
            Dim tiposistema As Integer
            Dim tot As Integer = 0
            Dim vincsistema As Integer = 0
            Dim sistema1 As Integer
            Dim ds As New DataSet
            Dim ctd_certidao As Double

            ' Holds the passed system for the direction test, since sistema is reassigned for each
            ' link.
            tiposistema = sistema

            Dim daExist As New SqlDataAdapter("Select * from tb_vinculo_cadastros where ((sistema_origem=@sistema and cadastro_origem=@cadastro) or (sistema_vinculado=@sistema and cadastro_vinculado=@cadastro)) and data_exclusao is null", conn)
            Dim dsExist As New DataSet()
            daExist.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daExist.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
            daExist.Fill(dsExist)
            Dim daexistRow As DataRow
            ' Every link row is processed in full; two links resolving to the same registration
            ' each insert that registration's installments.
            For Each daexistRow In dsExist.Tables(0).Rows
                If CDbl(daexistRow("sistema_origem").ToString) = tiposistema AndAlso CDbl(daexistRow("cadastro_origem").ToString) = seqsistema Then
                    sistema = CInt(daexistRow("sistema_vinculado").ToString)
                    ctd_certidao = CDbl(daexistRow("cadastro_vinculado").ToString)
                Else
                    sistema = CInt(daexistRow("sistema_origem").ToString)
                    ctd_certidao = CDbl(daexistRow("cadastro_origem").ToString)
                End If

                sistema1 = sistema

                ' Only system 3 is widened, to 3 and 8; system 4 searches itself alone here,
                ' whereas ConsultaDebitoVinculado pairs it with 3 and 8.
                If sistema = 3 Then
                    sistema1 = 8
                End If

                ' Totals are reset per link and are recomputed for each installment below as well.
                correcao = 0
                valor_total = 0
                multa = 0
                juros = 0
                total_dias = 0
                valor = 0
                tipo = ""
                Dim ds_parc_aux2 As New DataSet
                Dim da_parc_aux2 As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1) and seqsistema=@seqsistema and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
                da_parc_aux2.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                da_parc_aux2.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = sistema1
                da_parc_aux2.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = ctd_certidao
                da_parc_aux2.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
                da_parc_aux2.Fill(ds_parc_aux2)
                Dim row As DataRow
                For Each row In ds_parc_aux2.Tables(0).Rows
                    ' tipo is "S" when data_inscricao_divida is set and blank otherwise; it is
                    ' passed on to the fine and interest calculations.
                    If IsDBNull(row("data_inscricao_divida")) Then
                        tipo = ""
                    Else
                        tipo = "S"
                    End If
                    valor = CDec(row("valor"))
                    ' Correction runs from the due date to validade on the original amount, so the
                    ' stored values are as of the certificate's validity date.
                    correcao = objGeral.CalculaCorrecao(CDate(row("vencimento")), validade, valor)

                    valor_total = valor + correcao
                    ' DateDiff counts calendar days from the due date to validade; a validade
                    ' before the due date gives a negative count.
                    total_dias = DateDiff(DateInterval.Day, CDate(row("vencimento")), validade)
                    ' Shortens a delay of at most two days when the due date fell on a weekend;
                    ' with Weekday's default, Sunday is 1 and Saturday 7. Example: due on a
                    ' Saturday with validade the following Monday gives 2 − 2 = 0 days; due on a
                    ' Sunday gives 1 − 1 = 0.
                    If total_dias <= 2 Then
                        Select Case Weekday(CDate(row("vencimento")))
                            Case 1
                                total_dias = total_dias - 1
                            Case 7
                                total_dias = total_dias - 2
                        End Select
                    End If
                    ' The fine is computed on the corrected value, with the original valor passed
                    ' alongside, and then added to the running total.
                    multa = objGeral.CalculaMulta(CDate(row("vencimento")), validade, valor_total, total_dias, tipo, 0, valor)
                    valor_total = valor_total + multa
                    ' WkAcumulaMulta starting with "1" keeps the fine out of the interest base.
                    ' Example: valor 100, correcao 5, multa 2 gives an interest base of 105 with
                    ' the flag and 107 without.
                    If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                        juros = objGeral.CalculaJuros(CDate(row("vencimento")), validade, valor_total - multa, total_dias, tipo, 0)
                    Else
                        juros = objGeral.CalculaJuros(CDate(row("vencimento")), validade, valor_total, total_dias, tipo, 0)
                    End If
                    ' valor_atualizado ends as valor + correcao + multa + juros.
                    valor_total = valor_total + juros


                    ' A fresh command per installment keeps the parameter collection from carrying
                    ' the previous row's names.
                    Dim cd_insert As New SqlCommand("", conn)

                    cd_insert.CommandText = "insert into tb_certidao_positiva(id_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,correcao,multa,juros,valor_atualizado) values(@id_certidao,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@correcao,@multa,@juros,@valor_atualizado)"

                    cd_insert.Parameters.Add("@id_certidao", SqlDbType.BigInt).Value = id_certidao
                    ' Values copied from the installment go in as text and are converted to each
                    ' parameter's SqlDbType when the command runs. sistema and seqsistema come
                    ' from the installment itself, so a row found through @sistema1 is stored as
                    ' 8.
                    cd_insert.Parameters.Add("@sistema", SqlDbType.Int).Value = row("sistema").ToString
                    cd_insert.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = row("seqsistema").ToString
                    cd_insert.Parameters.Add("@ano", SqlDbType.Int).Value = row("ano").ToString
                    cd_insert.Parameters.Add("@mes", SqlDbType.Int).Value = row("mes").ToString
                    cd_insert.Parameters.Add("@parcela", SqlDbType.Int).Value = row("parcela").ToString
                    cd_insert.Parameters.Add("@cddivida", SqlDbType.Int).Value = row("cddivida").ToString
                    cd_insert.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = row("cdsubdivida").ToString
                    cd_insert.Parameters.Add("@vencimento", SqlDbType.Date).Value = row("vencimento").ToString
                    cd_insert.Parameters.Add("@valor", SqlDbType.Decimal).Value = row("valor").ToString
                    cd_insert.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
                    cd_insert.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
                    cd_insert.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
                    cd_insert.Parameters.Add("@valor_atualizado", SqlDbType.Decimal).Value = valor_total

                    cd_insert.Connection = conn
                    ' conn is opened for this single insert and closed right after, so each
                    ' installment is its own statement and nothing rolls back earlier inserts.
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If

                    cd_insert.ExecuteNonQuery()

                    conn.Close()

                Next

            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Binds CmbSistema to tb_sistemas ordered by code, with codigo as the selected value.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            ' The display text is code plus description. A failure leaves the combo unbound with no
            ' message.
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet()
            da.Fill(ds)
            ' Binding through DefaultView lets the combo show coluna12 while SelectedValue yields
            ' codigo.
            FrmCertidaoPositiva.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmCertidaoPositiva.CmbSistema.DisplayMember = "coluna12"
            FrmCertidaoPositiva.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the next certificate number for a year: max(nr_certidao) + 1 in
    ''' tb_certidao_negativa, or 1 when the year has no rows. Example: numbers 1 to 7 exist, so 8 is
    ''' returned. Any failure also returns 1.
    ''' </summary>
    Public Function codigoautomatico(ByVal exercicio As Integer)
        Try
            Dim tot As Integer
            Dim parid As Integer
            Dim cod_aut As SqlCommand = New SqlCommand("", conn)
            cod_aut.CommandText = "Select count(*) from tb_certidao_negativa where exercicio = " & exercicio & ""
            cod_aut.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The count is taken first so that max is only asked for when the year has rows;
            ' ExecuteScalar's Object result is converted to Integer on assignment.
            tot = cod_aut.ExecuteScalar
            conn.Close()
            If tot > 0 Then
                cod_aut.CommandText = "Select max(nr_certidao) from tb_certidao_negativa where exercicio = " & exercicio & ""
                cod_aut.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' Adding 1 to the Object result is late-bound; a NULL max, from rows with no
                ' nr_certidao, fails here and falls to the catch, which returns 1.
                parid = cod_aut.ExecuteScalar + 1
                conn.Close()
                Return parid
            Else
                Return 1
            End If


        Catch ex As Exception
            Return 1
        End Try
    End Function


    ''' <summary>
    ''' Blanks only the registration detail fields, leaving the certificate header (id, number,
    ''' exercise, dates, requester, protocol, observation) as it is. Numeric fields reset to "0,00",
    ''' the comma-decimal text the form shows.
    ''' </summary>
    Public Sub LimparDados()
        FrmCertidaoPositiva.TxtContribuinte.Text = ""
        FrmCertidaoPositiva.TxtNomeContribuinte.Text = ""
        FrmCertidaoPositiva.TxtEnderecoImovel.Text = ""
        FrmCertidaoPositiva.TxtNumero.Text = ""
        FrmCertidaoPositiva.TxtBairro.Text = ""
        FrmCertidaoPositiva.TxtCep.Text = ""
        FrmCertidaoPositiva.TxtCidade.Text = ""
        FrmCertidaoPositiva.TxtUf.Text = ""
        FrmCertidaoPositiva.TxtLocalizacao.Text = ""
        FrmCertidaoPositiva.TxtInscricao_Municipal.Text = ""
        FrmCertidaoPositiva.TxtRegistro_Cartorio.Text = ""
        FrmCertidaoPositiva.TxtDataAbertura.Text = ""
        FrmCertidaoPositiva.TxtDadosAdicionais.Text = ""
        FrmCertidaoPositiva.TxtValorVTerritorial.Text = "0,00"
        FrmCertidaoPositiva.TxtValorVPredial.Text = "0,00"
        FrmCertidaoPositiva.TxtValorVenalTotal.Text = "0,00"
        FrmCertidaoPositiva.TxtQuadra.Text = ""
        FrmCertidaoPositiva.TxtLote.Text = ""
        FrmCertidaoPositiva.TxtTerreno.Text = "0,00"
        FrmCertidaoPositiva.TxtEdificacao.Text = "0,00"
        FrmCertidaoPositiva.TxtTestadaPrincipal.Text = "0,00"
        FrmCertidaoPositiva.TxtCompromissario.Text = ""
        FrmCertidaoPositiva.TxtCnpj.Text = ""
        FrmCertidaoPositiva.TxtInscrEstadual.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the whole form for a new certificate: exercise from WkExercicio, emission now, and
    ''' validity one calendar month after the emission date with its time part dropped. AddMonths
    ''' clamps the day, so day 31 before a 30-day month gives day 30.
    ''' </summary>
    Public Sub Limpar()
        FrmCertidaoPositiva.TxtConsulta.Text = ""
        FrmCertidaoPositiva.TxtId.Text = ""
        FrmCertidaoPositiva.TxtTipo.Text = ""
        FrmCertidaoPositiva.TxtExercicio.Text = WkExercicio
        FrmCertidaoPositiva.TxtNr_Certidao.Text = ""
        FrmCertidaoPositiva.TxtCod_Contrib_Requerente.Text = ""
        FrmCertidaoPositiva.TxtFinalidade.Text = ""
        FrmCertidaoPositiva.TxtDataEmissao.Value = Now
        FrmCertidaoPositiva.TxtValidade.Value = FrmCertidaoPositiva.TxtDataEmissao.Value.Date.AddMonths(1)
        FrmCertidaoPositiva.TxtContribuinte.Text = ""
        FrmCertidaoPositiva.TxtNomeContribuinte.Text = ""
        FrmCertidaoPositiva.CmbContribuinte.SelectedValue = -1
        FrmCertidaoPositiva.CmbContribuinteCons.SelectedValue = -1
        FrmCertidaoPositiva.CmbSistema.SelectedValue = -1
        FrmCertidaoPositiva.TxtCadastro.Text = ""
        FrmCertidaoPositiva.TxtEnderecoImovel.Text = ""
        FrmCertidaoPositiva.TxtNumero.Text = ""
        FrmCertidaoPositiva.TxtBairro.Text = ""
        FrmCertidaoPositiva.TxtCep.Text = ""
        FrmCertidaoPositiva.TxtCidade.Text = ""
        FrmCertidaoPositiva.TxtUf.Text = ""
        FrmCertidaoPositiva.TxtLocalizacao.Text = ""
        FrmCertidaoPositiva.TxtInscricao_Municipal.Text = ""
        FrmCertidaoPositiva.TxtRegistro_Cartorio.Text = ""
        FrmCertidaoPositiva.TxtDataAbertura.Text = ""
        FrmCertidaoPositiva.TxtDadosAdicionais.Text = ""
        FrmCertidaoPositiva.TxtNumero_Protocolo.Text = ""
        FrmCertidaoPositiva.TxtValorVTerritorial.Text = "0,00"
        FrmCertidaoPositiva.TxtValorVPredial.Text = "0,00"
        FrmCertidaoPositiva.TxtValorVenalTotal.Text = "0,00"
        FrmCertidaoPositiva.TxtQuadra.Text = ""
        FrmCertidaoPositiva.TxtLote.Text = ""
        FrmCertidaoPositiva.TxtTerreno.Text = "0,00"
        FrmCertidaoPositiva.TxtEdificacao.Text = "0,00"
        FrmCertidaoPositiva.TxtTestadaPrincipal.Text = "0,00"
        FrmCertidaoPositiva.TxtCompromissario.Text = ""
        FrmCertidaoPositiva.txtObservacao.Text = ""
        FrmCertidaoPositiva.TxtCnpj.Text = ""
        FrmCertidaoPositiva.TxtInscrEstadual.Text = ""
    End Sub

    ''' <summary>
    ''' Acts as an existence check: "" when tb_contribuinte has the code and "Erro" when it does
    ''' not, because Rows(0) on an empty table throws into the catch. The row's contents are not
    ''' used.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Inserts the certificate header into tb_certidao_negativa and returns its new identity from
    ''' fIdentity, 0 when the insert affected no row, or the string "Erro" on failure. codusuario is
    ''' taken from WkCodUsuario; the other columns come straight from the arguments.
    ''' </summary>
    Public Function Gravar(ByVal exercicio As Integer, ByVal nr_certidao As Double, ByVal cod_contrib_requerente As Integer, ByVal finalidade As String, ByVal dataemissao As Date, ByVal validade As Date, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal cadastro As Double, ByVal endereco_imovel As String, ByVal numero As String, ByVal bairro As String, ByVal cep As String, ByVal cidade As String, ByVal uf As String, ByVal localizacao As String, ByVal inscricao_municipal As String, ByVal data_abertura As String, ByVal dados_adicionais As String, ByVal numero_protocolo As String, ByVal valor_venal_predial As Decimal, ByVal valor_venal_territorial As Decimal, ByVal valor_venal_total As Decimal, ByVal registro_cartorio As String, ByVal quadra As String, ByVal lote_escritura As String, ByVal terreno As Decimal, ByVal edificacao As Decimal, ByVal testada_principal As Decimal, ByVal tipo As String, ByVal compromissario As String, ByVal observacao As String, ByVal cnpj As String, ByVal inscr_estadual As String)
        Dim id As Double
        Dim cmd As New SqlCommand("", conn)
        Dim resultado As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_certidao_negativa(exercicio,nr_certidao,cod_contrib_requerente,finalidade,dataemissao,validade,contribuinte,sistema,cadastro,endereco_imovel,numero,bairro,cep,cidade,uf,localizacao,inscricao_municipal,data_abertura,dados_adicionais,numero_protocolo,valor_venal_predial,valor_venal_territorial,valor_venal_total,emissao,codusuario,registro_cartorio,quadra,lote_escritura,terreno,edificacao,testada_principal,tipo,compromissario, observacao,cnpj,inscr_estadual) values (@exercicio,@nr_certidao,@cod_contrib_requerente,@finalidade,@dataemissao,@validade,@contribuinte,@sistema,@cadastro,@endereco_imovel,@numero,@bairro,@cep,@cidade,@uf,@localizacao,@inscricao_municipal,@data_abertura,@dados_adicionais,@numero_protocolo,@valor_venal_predial,@valor_venal_territorial,@valor_venal_total,@emissao,@codusuario,@registro_cartorio,@quadra,@lote_escritura,@terreno,@edificacao,@testada_principal,@tipo,@compromissario, @observacao,@cnpj,@inscr_estadual)"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@nr_certidao", SqlDbType.BigInt).Value = nr_certidao
            cmd.Parameters.Add("@cod_contrib_requerente", SqlDbType.Int).Value = cod_contrib_requerente
            cmd.Parameters.Add("@finalidade", SqlDbType.VarChar, 200).Value = finalidade
            cmd.Parameters.Add("@dataemissao", SqlDbType.Date).Value = dataemissao
            cmd.Parameters.Add("@validade", SqlDbType.Date).Value = validade
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@endereco_imovel", SqlDbType.VarChar, 200).Value = endereco_imovel
            cmd.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
            cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 100).Value = bairro
            cmd.Parameters.Add("@cep", SqlDbType.VarChar, 10).Value = cep
            cmd.Parameters.Add("@cidade", SqlDbType.VarChar, 150).Value = cidade
            cmd.Parameters.Add("@uf", SqlDbType.VarChar, 2).Value = uf
            cmd.Parameters.Add("@localizacao", SqlDbType.VarChar, 200).Value = localizacao
            cmd.Parameters.Add("@inscricao_municipal", SqlDbType.VarChar, 50).Value = inscricao_municipal
            cmd.Parameters.Add("@data_abertura", SqlDbType.VarChar, 10).Value = data_abertura
            cmd.Parameters.Add("@dados_adicionais", SqlDbType.VarChar, 255).Value = dados_adicionais
            cmd.Parameters.Add("@numero_protocolo", SqlDbType.VarChar, 50).Value = numero_protocolo
            cmd.Parameters.Add("@valor_venal_predial", SqlDbType.Decimal).Value = valor_venal_predial
            cmd.Parameters.Add("@valor_venal_territorial", SqlDbType.Decimal).Value = valor_venal_territorial
            cmd.Parameters.Add("@valor_venal_total", SqlDbType.Decimal).Value = valor_venal_total
            ' emissao records when the row was written, using the client clock, and is separate
            ' from the dataemissao argument.
            cmd.Parameters.Add("@emissao", SqlDbType.Date).Value = Now
            cmd.Parameters.Add("@codusuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@registro_cartorio", SqlDbType.VarChar, 50).Value = registro_cartorio
            cmd.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
            cmd.Parameters.Add("@lote_escritura", SqlDbType.VarChar, 10).Value = lote_escritura
            cmd.Parameters.Add("@terreno", SqlDbType.Decimal).Value = terreno
            cmd.Parameters.Add("@edificacao", SqlDbType.Decimal).Value = edificacao
            cmd.Parameters.Add("@testada_principal", SqlDbType.Decimal).Value = testada_principal
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 1).Value = tipo
            cmd.Parameters.Add("@compromissario", SqlDbType.VarChar, 150).Value = compromissario
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 255).Value = observacao
            cmd.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = cnpj
            cmd.Parameters.Add("@inscr_estadual", SqlDbType.VarChar, 30).Value = inscr_estadual

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' id first holds the affected-row count; only a count above zero replaces it with the
            ' identity.
            id = cmd.ExecuteNonQuery
            If id > 0 Then
                ' fIdentity runs before conn.Close so it reads @@IDENTITY in the same session as
                ' the insert; once closed, the session that produced the value is gone.
                id = fIdentity()
            End If
            conn.Close()
            Return id

        Catch ex As Exception
            ' Close is skipped on this path, so conn keeps whatever state it had at the failure.
            Return "Erro"
        End Try
    End Function
    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            Return Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)

        Catch ex As Exception
            Return -99
        End Try
    End Function


    ''' <summary>
    ''' Binds CmbContribuinte to taxpayers without dt_exclusao, sorted by name; a failure leaves the
    ''' combo unbound with no message.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)

            Dim ds As New DataSet

            da.Fill(ds)
            FrmCertidaoPositiva.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmCertidaoPositiva.CmbContribuinte.DisplayMember = "nome"
            FrmCertidaoPositiva.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Routes the form fill by system code: 1 to BuscaDadosAgua, 2 to BuscaDadosIptu for the given
    ''' year, 3 and 4 to BuscaDadosFiscal, 6 to BuscaDadosContribuinte by cadastro, and 100 to
    ''' BuscaDadosContribuinte by the requester code. Any other code leaves the form untouched.
    ''' </summary>
    Public Sub BuscaDados(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal cadastro As Double, ByVal requerente As String)
        If sistema = 1 Then
            BuscaDadosAgua(cadastro)
        End If
        If sistema = 2 Then
            BuscaDadosIptu(exercicio, cadastro)
        End If
        If sistema = 3 Or sistema = 4 Then
            BuscaDadosFiscal(cadastro)
        End If
        If sistema = 6 Then
            BuscaDadosContribuinte(cadastro)
        End If
        ' CDbl runs before the call and outside any Try, so a non-numeric requerente throws to the
        ' caller instead of reaching the loader's message box.
        If sistema = 100 And requerente <> "" Then
            BuscaDadosContribuinte(CDbl(requerente))
        End If

    End Sub

    ''' <summary>
    ''' Fills the detail fields from tb_contribuinte by code. A null uf or cidade makes CInt throw,
    ''' which the catch shows in a message box while the fields already set stay in place.
    ''' </summary>
    Public Sub BuscaDadosContribuinte(ByVal cadastro As Double)
        Try
            LimparDados()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow
                row = ds.Tables(0).Rows(0)
                FrmCertidaoPositiva.TxtContribuinte.Text = row("codigo").ToString
                FrmCertidaoPositiva.TxtNomeContribuinte.Text = row("nome").ToString
                FrmCertidaoPositiva.TxtEnderecoImovel.Text = row("logradouro").ToString
                FrmCertidaoPositiva.TxtNumero.Text = row("numero").ToString
                FrmCertidaoPositiva.TxtBairro.Text = row("bairro").ToString
                ' uf and cidade are codes resolved to text by BuscaEstado and BuscaCidade, which
                ' return "" for unknown codes.
                FrmCertidaoPositiva.TxtUf.Text = BuscaEstado(CInt(row("uf")))
                FrmCertidaoPositiva.TxtCidade.Text = BuscaCidade(CInt(row("cidade")))
                FrmCertidaoPositiva.TxtCep.Text = row("cep").ToString
                ' ToString turns a null cnpj into empty text, so the inner empty-text test is what
                ' keeps a blank CNPJ out of the field.
                If Not IsDBNull(row("cnpj").ToString) Then
                    If row("cnpj").ToString <> "" Then
                        FrmCertidaoPositiva.TxtCnpj.Text = row("cnpj").ToString
                    End If
                End If

            Else
                MsgBox("Cadastro não encontrado")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Finds the taxpayer through one financial row of the registration and fills the address
    ''' fields from tb_contribuinte. It does not call LimparDados, so fields it does not set keep
    ''' earlier values; with no financial row nothing changes and no message appears. Errors go to
    ''' the caller.
    ''' </summary>
    Public Sub BuscaContribuinteDiversos(ByVal sistema As Integer, ByVal cadastro As Double)
        Try
            Dim contribuinte As String = ""
            contribuinte = BuscaContriDiversos(sistema, cadastro)
            If contribuinte <> "" Then
                Dim ds As New DataSet
                Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
                da.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    Dim row As DataRow
                    row = ds.Tables(0).Rows(0)
                    FrmCertidaoPositiva.TxtContribuinte.Text = contribuinte
                    FrmCertidaoPositiva.TxtNomeContribuinte.Text = BuscaNomeContribuinte(CInt(FrmCertidaoPositiva.TxtContribuinte.Text))
                    ' logradouro is assigned without ToString, so a null value throws and
                    ' propagates.
                    FrmCertidaoPositiva.TxtEnderecoImovel.Text = row("logradouro")
                    FrmCertidaoPositiva.TxtNumero.Text = row("numero").ToString
                    FrmCertidaoPositiva.TxtBairro.Text = row("bairro").ToString
                    FrmCertidaoPositiva.TxtUf.Text = BuscaEstado(CInt(row("uf")))
                    FrmCertidaoPositiva.TxtCidade.Text = BuscaCidade(CInt(row("cidade")))
                    FrmCertidaoPositiva.TxtCep.Text = row("cep").ToString
                Else
                    MsgBox("Cadastro não encontrado")
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the contribuinte of one financial row for the system and registration, or "" when
    ''' there is none or the query fails. No ORDER BY is given, so with several rows any of them may
    ''' supply the code.
    ''' </summary>
    Public Function BuscaContriDiversos(ByVal sistema As Integer, ByVal cadastro As Double)
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select top 1 contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow
                row = ds.Tables(0).Rows(0)

                Return row("contribuinte").ToString
            End If
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Fills the detail fields from tb_cadlig_agua, resolving taxpayer name, street, state and city
    ''' through the lookup helpers. uf and cidade are guarded against null here; a null contribuinte
    ''' or cod_logradouro makes CInt throw into the message box.
    ''' </summary>
    Public Sub BuscaDadosAgua(ByVal cadastro As Double)
        Try
            LimparDados()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow
                row = ds.Tables(0).Rows(0)
                FrmCertidaoPositiva.TxtContribuinte.Text = row("contribuinte").ToString
                ' BuscaNomeContribuinte returns "Erro" for an unknown code, and that text lands in
                ' the name field.
                FrmCertidaoPositiva.TxtNomeContribuinte.Text = BuscaNomeContribuinte(CInt(FrmCertidaoPositiva.TxtContribuinte.Text))
                FrmCertidaoPositiva.TxtEnderecoImovel.Text = BuscaLogradouro(CInt(row("cod_logradouro")))
                FrmCertidaoPositiva.TxtNumero.Text = row("numero").ToString
                FrmCertidaoPositiva.TxtBairro.Text = row("bairro").ToString
                If Not IsDBNull(row("uf")) Then
                    FrmCertidaoPositiva.TxtUf.Text = BuscaEstado(CInt(row("uf")))
                End If
                If Not IsDBNull(row("cidade")) Then
                    FrmCertidaoPositiva.TxtCidade.Text = BuscaCidade(CInt(row("cidade")))
                End If
                FrmCertidaoPositiva.TxtCep.Text = row("cep").ToString
            Else
                MsgBox("Cadastro não encontrado")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the fields from tb_cadastro_fiscal; the name field combines razaosocial with the
    ''' CPF/CNPJ text, and a cancelled registration shows its cancellation date in the location
    ''' field.
    ''' </summary>
    Public Sub BuscaDadosFiscal(ByVal cadastro As Double)
        Try
            LimparDados()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow
                row = ds.Tables(0).Rows(0)
                FrmCertidaoPositiva.TxtContribuinte.Text = row("contribuinte").ToString
                FrmCertidaoPositiva.TxtNomeContribuinte.Text = row("razaosocial").ToString & "  Cnpj/CPF: " & row("cpfcnpj").ToString
                If Not IsDBNull(row("cpfcnpj")) Then
                    FrmCertidaoPositiva.TxtCnpj.Text = row("cpfcnpj")
                End If
                FrmCertidaoPositiva.TxtDataAbertura.Text = row("data_abertura").ToString
                FrmCertidaoPositiva.TxtEnderecoImovel.Text = BuscaLogradouro(CInt(row("logradouro")))
                FrmCertidaoPositiva.TxtNumero.Text = row("numero").ToString
                FrmCertidaoPositiva.TxtBairro.Text = row("bairro").ToString
                FrmCertidaoPositiva.TxtUf.Text = BuscaEstado(CInt(row("uf")))
                FrmCertidaoPositiva.TxtCidade.Text = BuscaCidade(CInt(row("cidade")))
                FrmCertidaoPositiva.TxtCep.Text = row("cep").ToString
                ' inscr_estadual is written only when present, so a null keeps the blank
                ' LimparDados left.
                If Not IsDBNull(row("inscr_estadual")) Then
                    FrmCertidaoPositiva.TxtInscrEstadual.Text = row("inscr_estadual")
                End If
                FrmCertidaoPositiva.TxtInscricao_Municipal.Text = row("inscr_municipal").ToString
                FrmCertidaoPositiva.TxtDadosAdicionais.Text = row("atividade_principal").ToString
                If Not IsDBNull(row("data_cancelamento")) Then
                    ' Mid keeps the first 10 characters of the date text, the date part in a
                    ' dd/MM/yyyy culture, dropping the time.
                    FrmCertidaoPositiva.TxtLocalizacao.Text = "Cancelado em: " + Mid(row("data_cancelamento").ToString, 1, 10)
                End If
            Else
                MsgBox("Cadastro não encontrado")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the property fields from tb_cadastro_iptu for one year and registration. It has no
    ''' Try, so database and conversion errors reach the caller, unlike the other loaders.
    ''' </summary>
    Public Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        LimparDados()

        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            FrmCertidaoPositiva.TxtInscricao_Municipal.Text = row("inscricao").ToString
            FrmCertidaoPositiva.TxtRegistro_Cartorio.Text = row("registro_cartorio").ToString
            If Not IsDBNull(row("data_construcao")) Then
                FrmCertidaoPositiva.TxtDataAbertura.Text = row("data_construcao").ToString
            End If
            FrmCertidaoPositiva.TxtContribuinte.Text = row("contribuinte").ToString
            FrmCertidaoPositiva.TxtNomeContribuinte.Text = BuscaNomeContribuinte(CInt(FrmCertidaoPositiva.TxtContribuinte.Text))
            ' The address comes from the street code; a deleted or unknown street gives an empty
            ' address.
            FrmCertidaoPositiva.TxtEnderecoImovel.Text = BuscaLogradouro(CInt(row("codigo_logradouro").ToString))
            FrmCertidaoPositiva.TxtNumero.Text = row("numero").ToString
            FrmCertidaoPositiva.TxtBairro.Text = row("bairro").ToString
            FrmCertidaoPositiva.TxtQuadra.Text = row("quadra").ToString
            FrmCertidaoPositiva.TxtLote.Text = row("lote_escritura").ToString
            FrmCertidaoPositiva.TxtUf.Text = BuscaEstado(CInt(row("uf").ToString))
            FrmCertidaoPositiva.TxtCidade.Text = BuscaCidade(CInt(row("cidade").ToString))
            FrmCertidaoPositiva.TxtCep.Text = row("cep").ToString
            ' Each nullable measure falls back to "0" rather than the "0,00" LimparDados writes;
            ' TxtValorVenalTotal is not set by this loader, so it keeps "0,00".
            If IsDBNull(row("valor_venal_territorial")) Then
                FrmCertidaoPositiva.TxtValorVTerritorial.Text = 0
            Else
                FrmCertidaoPositiva.TxtValorVTerritorial.Text = row("valor_venal_territorial").ToString
            End If

            If IsDBNull(row("valor_venal_predial")) Then
                FrmCertidaoPositiva.TxtValorVPredial.Text = 0
            Else
                FrmCertidaoPositiva.TxtValorVPredial.Text = row("valor_venal_predial").ToString
            End If
            If IsDBNull(row("terreno")) Then
                FrmCertidaoPositiva.TxtTerreno.Text = 0
            Else
                FrmCertidaoPositiva.TxtTerreno.Text = row("terreno").ToString
            End If

            If IsDBNull(row("edificacao")) Then
                FrmCertidaoPositiva.TxtEdificacao.Text = 0
            Else
                FrmCertidaoPositiva.TxtEdificacao.Text = row("edificacao").ToString
            End If

            If IsDBNull(row("testada_imovel")) Then
                FrmCertidaoPositiva.TxtTestadaPrincipal.Text = 0
            Else
                FrmCertidaoPositiva.TxtTestadaPrincipal.Text = row("testada_imovel").ToString
            End If
            If IsDBNull(row("compromissario")) Then
                FrmCertidaoPositiva.TxtCompromissario.Text = ""
            Else
                FrmCertidaoPositiva.TxtCompromissario.Text = row("compromissario").ToString
            End If

        Else
            MsgBox("Cadastro não encontrado")
        End If

    End Sub
    ''' <summary>
    ''' Returns the taxpayer name, "" when the name is null, or "Erro" when the code has no row or
    ''' the query fails.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim nome As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("nome")) Then
                nome = row("nome").ToString
            End If
            Return nome

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the street name, or "" when the query fails as well.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim nome As String = ""
            Dim ds As New DataSet
            ' Deleted streets are excluded, so a code of a deleted street yields an empty text.
            Dim da As New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("nome")) Then
                nome = row("nome").ToString
            End If
            Return nome

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Counts unpaid installments due on or before datalimite for one registration, across every
    ''' cddivida. sistema 3 searches 3 and 8; any other system searches itself twice. Returns "Erro"
    ''' on failure.
    ''' </summary>
    Public Function ConsultaDebito(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date)
        Try
            Dim sistema1 As Integer = sistema
            If sistema = 3 Then
                sistema1 = 8
            End If
            Dim tot As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select count(*) from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1) and seqsistema=@seqsistema and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = sistema1
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            da.Fill(ds)
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)

            tot = CInt(row(0).ToString)
            Return tot
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Same count for every registration of a taxpayer, across all systems; returns "Erro" on
    ''' failure.
    ''' </summary>
    Public Function ConsultaDebitoContribuinte(ByVal Contribuinte As Double, ByVal datalimite As Date)
        Try
            Dim parid As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select count(*) from tb_cadastro_financeiro where contribuinte=@contribuinte and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = Contribuinte
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            da.Fill(ds)
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            parid = CInt(row(0).ToString)
            Return parid
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Like ConsultaDebito but restricted to cddivida &gt; 0.
    ''' </summary>
    Public Function ConsultaDebitoParcelamento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date)
        Try
            Dim sistema1 As Integer = sistema
            If sistema = 3 Then
                sistema1 = 8
            End If
            Dim parid As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select count(*) from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1) and seqsistema=@seqsistema and cddivida>0 and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = sistema1
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            da.Fill(ds)
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            parid = CInt(row(0).ToString)
            Return parid
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Writes one tb_certidao_positiva row per unpaid installment of the registration due by
    ''' datalimite, valued at validade through the same correction, weekend, fine and interest steps
    ''' as GravaDebitoParcelamentoFutVinculado. System 3 also takes in system 8 rows. Errors
    ''' propagate, and rows inserted before a failure remain.
    ''' </summary>
    Public Sub GravaDebitoParcelamentoFut(ByVal id_certidao As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date, ByVal validade As Date)
        Try
            Dim sistema1 As Integer = sistema
            If sistema = 3 Then
                sistema1 = 8
            End If
            Dim correcao As Decimal = 0
            Dim valor_total As Decimal = 0
            Dim multa As Decimal = 0
            Dim juros As Decimal = 0
            Dim total_dias As Integer = 0
            Dim valor As Decimal = 0
            Dim tipo As String = ""
            Dim ds_parc_aux2 As New DataSet
            Dim da_parc_aux2 As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1) and seqsistema=@seqsistema and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
            da_parc_aux2.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da_parc_aux2.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = sistema1
            da_parc_aux2.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da_parc_aux2.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            da_parc_aux2.Fill(ds_parc_aux2)
            Dim row As DataRow
            For Each row In ds_parc_aux2.Tables(0).Rows
                If IsDBNull(row("data_inscricao_divida")) Then
                    tipo = ""
                Else
                    tipo = "S"
                End If
                valor = CDec(row("valor"))
                correcao = objGeral.CalculaCorrecao(CDate(row("vencimento")), validade, valor)

                valor_total = valor + correcao
                total_dias = DateDiff(DateInterval.Day, CDate(row("vencimento")), validade)
                If total_dias <= 2 Then
                    Select Case Weekday(CDate(row("vencimento")))
                        Case 1
                            total_dias = total_dias - 1
                        Case 7
                            total_dias = total_dias - 2
                    End Select
                End If
                multa = objGeral.CalculaMulta(CDate(row("vencimento")), validade, valor_total, total_dias, tipo, 0, valor)
                valor_total = valor_total + multa
                ' With "1" the interest base is valor + correcao; otherwise it also includes the
                ' fine.
                If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                    juros = objGeral.CalculaJuros(CDate(row("vencimento")), validade, valor_total - multa, total_dias, tipo, 0)
                Else
                    juros = objGeral.CalculaJuros(CDate(row("vencimento")), validade, valor_total, total_dias, tipo, 0)
                End If
                valor_total = valor_total + juros


                Dim cd_insert As New SqlCommand("", conn)

                cd_insert.CommandText = "insert into tb_certidao_positiva(id_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,correcao,multa,juros,valor_atualizado) values(@id_certidao,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@correcao,@multa,@juros,@valor_atualizado)"

                cd_insert.Parameters.Add("@id_certidao", SqlDbType.BigInt).Value = id_certidao
                ' sistema comes from the installment, so a system 3 certificate can hold rows
                ' stored as 8.
                cd_insert.Parameters.Add("@sistema", SqlDbType.Int).Value = row("sistema").ToString
                cd_insert.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = row("seqsistema").ToString
                cd_insert.Parameters.Add("@ano", SqlDbType.Int).Value = row("ano").ToString
                cd_insert.Parameters.Add("@mes", SqlDbType.Int).Value = row("mes").ToString
                cd_insert.Parameters.Add("@parcela", SqlDbType.Int).Value = row("parcela").ToString
                cd_insert.Parameters.Add("@cddivida", SqlDbType.Int).Value = row("cddivida").ToString
                cd_insert.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = row("cdsubdivida").ToString
                cd_insert.Parameters.Add("@vencimento", SqlDbType.Date).Value = row("vencimento").ToString
                cd_insert.Parameters.Add("@valor", SqlDbType.Decimal).Value = row("valor").ToString
                cd_insert.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
                cd_insert.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
                cd_insert.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
                cd_insert.Parameters.Add("@valor_atualizado", SqlDbType.Decimal).Value = valor_total


                cd_insert.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cd_insert.ExecuteNonQuery()


                conn.Close()

            Next
        Catch ex As Exception

            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Same pricing and insert as GravaDebitoParcelamentoFut, but over every unpaid installment of
    ''' the taxpayer due by datalimite in any system, so each row carries its own sistema and
    ''' seqsistema.
    ''' </summary>
    Public Sub GravaDebitoParcelamentoFutContrib(ByVal id_certidao As Double, ByVal contribuinte As Double, ByVal datalimite As Date, ByVal validade As Date)
        Try

            Dim correcao As Decimal = 0
            Dim valor_total As Decimal = 0
            Dim multa As Decimal = 0
            Dim juros As Decimal = 0
            Dim total_dias As Integer = 0
            Dim valor As Decimal = 0
            Dim tipo As String = ""
            Dim ds_parc_aux2 As New DataSet
            Dim da_parc_aux2 As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida from tb_cadastro_financeiro where contribuinte=@contribuinte and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
            da_parc_aux2.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            da_parc_aux2.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            da_parc_aux2.Fill(ds_parc_aux2)
            Dim row As DataRow
            For Each row In ds_parc_aux2.Tables(0).Rows
                If IsDBNull(row("data_inscricao_divida")) Then
                    tipo = ""
                Else
                    tipo = "S"
                End If
                valor = CDec(row("valor"))
                correcao = objGeral.CalculaCorrecao(CDate(row("vencimento")), validade, valor)

                valor_total = valor + correcao
                total_dias = DateDiff(DateInterval.Day, CDate(row("vencimento")), validade)
                If total_dias <= 2 Then
                    Select Case Weekday(CDate(row("vencimento")))
                        Case 1
                            total_dias = total_dias - 1
                        Case 7
                            total_dias = total_dias - 2
                    End Select
                End If
                multa = objGeral.CalculaMulta(CDate(row("vencimento")), validade, valor_total, total_dias, tipo, 0, valor)
                valor_total = valor_total + multa
                If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                    juros = objGeral.CalculaJuros(CDate(row("vencimento")), validade, valor_total - multa, total_dias, tipo, 0)
                Else
                    juros = objGeral.CalculaJuros(CDate(row("vencimento")), validade, valor_total, total_dias, tipo, 0)
                End If
                valor_total = valor_total + juros


                Dim cd_insert As New SqlCommand("", conn)

                cd_insert.CommandText = "insert into tb_certidao_positiva(id_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,correcao,multa,juros,valor_atualizado) values(@id_certidao,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@correcao,@multa,@juros,@valor_atualizado)"

                cd_insert.Parameters.Add("@id_certidao", SqlDbType.BigInt).Value = id_certidao
                cd_insert.Parameters.Add("@sistema", SqlDbType.Int).Value = row("sistema").ToString
                cd_insert.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = row("seqsistema").ToString
                cd_insert.Parameters.Add("@ano", SqlDbType.Int).Value = row("ano").ToString
                cd_insert.Parameters.Add("@mes", SqlDbType.Int).Value = row("mes").ToString
                cd_insert.Parameters.Add("@parcela", SqlDbType.Int).Value = row("parcela").ToString
                cd_insert.Parameters.Add("@cddivida", SqlDbType.Int).Value = row("cddivida").ToString
                cd_insert.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = row("cdsubdivida").ToString
                cd_insert.Parameters.Add("@vencimento", SqlDbType.Date).Value = row("vencimento").ToString
                cd_insert.Parameters.Add("@valor", SqlDbType.Decimal).Value = row("valor").ToString
                cd_insert.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
                cd_insert.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
                cd_insert.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
                cd_insert.Parameters.Add("@valor_atualizado", SqlDbType.Decimal).Value = valor_total


                cd_insert.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cd_insert.ExecuteNonQuery()


                conn.Close()

            Next
        Catch ex As Exception

            Throw ex

        End Try
    End Sub
    ''' <summary>
    ''' Counts installments with cddivida &gt; 0 falling due after datalimite; together with
    ''' ConsultaDebitoParcelamento it covers every unpaid such installment with a due date. Returns
    ''' "Erro" on failure.
    ''' </summary>
    Public Function ConsultaDebitoParcelamentoFut(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date)
        Try
            Dim sistema1 As Integer = sistema
            If sistema = 3 Then
                sistema1 = 8
            End If
            Dim parid As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select count(*) from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1) and seqsistema=@seqsistema and cddivida>0 and pagamento is null and vencimento > @vencimento and parcela > 0", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = sistema1
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            da.Fill(ds)
            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            parid = CInt(row(0).ToString)
            Return parid
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the city name for a code, or "" when the name is null, the code has no row or the
    ''' query fails.
    ''' </summary>
    Public Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim nome As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)

            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("cidnome")) Then
                nome = row("cidnome").ToString
            End If
            Return nome

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the state abbreviation, or "" when it is null or the code has no row.
    ''' </summary>
    Public Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim nome As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)

            Dim row As DataRow
            row = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("estadosigla")) Then
                nome = row("estadosigla").ToString
            End If
            Return nome

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Same taxpayer list as AlimentaContribuinte, bound to CmbContribuinteCons.
    ''' </summary>
    Public Sub AlimentaContribuinteCons()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)

            Dim ds As New DataSet

            da.Fill(ds)
            FrmCertidaoPositiva.CmbContribuinteCons.DataSource = ds.Tables(0).DefaultView
            FrmCertidaoPositiva.CmbContribuinteCons.DisplayMember = "nome"
            FrmCertidaoPositiva.CmbContribuinteCons.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes a header row from tb_certidao_negativa by id; no tb_certidao_positiva rows are
    ''' touched here. There is no Try, so a failure propagates and leaves conn open.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal id As Integer)
        Dim exclusao As New SqlCommand("", conn)
        exclusao.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        exclusao.CommandText = "delete from tb_certidao_negativa WHERE id = " & id
        exclusao.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Resets the form with Limpar and loads one saved header by id. A missing id throws on Rows(0)
    ''' to the caller; city and state are shown as stored text rather than looked up again.
    ''' </summary>
    Public Sub Carregar(ByVal numero_guia As Integer)

        Limpar()
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_certidao_negativa where id = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        da.Fill(ds)
        Dim row As DataRow
        row = ds.Tables(0).Rows(0)
        FrmCertidaoPositiva.TxtId.Text = row("id").ToString
        FrmCertidaoPositiva.TxtTipo.Text = row("tipo").ToString
        FrmCertidaoPositiva.TxtExercicio.Text = row("exercicio").ToString
        FrmCertidaoPositiva.TxtNr_Certidao.Text = row("nr_certidao").ToString
        FrmCertidaoPositiva.TxtCod_Contrib_Requerente.Text = row("cod_contrib_requerente").ToString
        ' Val turns a null or empty code into 0, so CInt does not throw here.
        FrmCertidaoPositiva.CmbContribuinte.SelectedValue = CInt(Val(row("cod_contrib_requerente").ToString))
        FrmCertidaoPositiva.TxtFinalidade.Text = row("finalidade").ToString
        ' The stored date is converted back from its text form when assigned to the picker's
        ' Value.
        FrmCertidaoPositiva.TxtDataEmissao.Value = row("dataemissao").ToString
        FrmCertidaoPositiva.TxtValidade.Value = row("validade").ToString
        FrmCertidaoPositiva.TxtContribuinte.Text = row("contribuinte").ToString
        ' CInt on a null contribuinte throws, unlike the Val-guarded combo values.
        FrmCertidaoPositiva.TxtNomeContribuinte.Text = BuscaNomeContribuinte(CInt(row("contribuinte")))
        FrmCertidaoPositiva.CmbSistema.SelectedValue = CInt(Val(row("sistema").ToString))
        FrmCertidaoPositiva.TxtCadastro.Text = row("cadastro").ToString
        FrmCertidaoPositiva.TxtEnderecoImovel.Text = row("endereco_imovel").ToString
        FrmCertidaoPositiva.TxtNumero.Text = row("numero").ToString
        FrmCertidaoPositiva.TxtBairro.Text = row("bairro").ToString
        FrmCertidaoPositiva.TxtCep.Text = row("cep").ToString
        FrmCertidaoPositiva.TxtCidade.Text = row("cidade").ToString
        FrmCertidaoPositiva.TxtUf.Text = row("uf").ToString
        FrmCertidaoPositiva.TxtLocalizacao.Text = row("localizacao").ToString
        FrmCertidaoPositiva.TxtInscricao_Municipal.Text = row("inscricao_municipal").ToString
        FrmCertidaoPositiva.TxtDataAbertura.Text = row("data_abertura").ToString
        FrmCertidaoPositiva.TxtDadosAdicionais.Text = row("dados_adicionais").ToString
        FrmCertidaoPositiva.TxtNumero_Protocolo.Text = row("numero_protocolo").ToString
        FrmCertidaoPositiva.TxtValorVPredial.Text = row("valor_venal_predial").ToString
        FrmCertidaoPositiva.TxtValorVTerritorial.Text = row("valor_venal_territorial").ToString
        FrmCertidaoPositiva.TxtValorVenalTotal.Text = row("valor_venal_total").ToString
        FrmCertidaoPositiva.TxtRegistro_Cartorio.Text = row("registro_cartorio").ToString
        FrmCertidaoPositiva.TxtQuadra.Text = row("quadra").ToString
        FrmCertidaoPositiva.TxtLote.Text = row("lote_escritura").ToString
        FrmCertidaoPositiva.TxtTerreno.Text = row("terreno").ToString
        FrmCertidaoPositiva.TxtEdificacao.Text = row("edificacao").ToString
        FrmCertidaoPositiva.TxtTestadaPrincipal.Text = row("testada_principal").ToString
        FrmCertidaoPositiva.TxtCompromissario.Text = row("compromissario").ToString
        FrmCertidaoPositiva.txtObservacao.Text = row("observacao").ToString
        FrmCertidaoPositiva.TxtCnpj.Text = row("cnpj").ToString
        FrmCertidaoPositiva.TxtInscrEstadual.Text = row("inscr_estadual").ToString

    End Sub


    ''' <summary>
    ''' Lists saved headers with the requester's name for an emission-date range, optionally
    ''' filtered by requester code, and lays out the eight columns. The inner join drops headers
    ''' whose requester has no tb_contribuinte row.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal contribuinte As String)
        Try
            Dim ds As New DataSet
            Dim datafinala As String = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 3) & Mid(datafinal, 1, 2)
            Dim str As String
            If contribuinte = "" Then
                str = "SELECT tb1.id,tb1.exercicio,tb1.nr_certidao,tb1.dataemissao,tb1.cod_contrib_requerente,tb2.nome,tb1.sistema,tb1.cadastro" & " FROM tb_certidao_negativa as tb1 inner join tb_contribuinte as tb2 on tb1.cod_contrib_requerente = tb2.codigo " & " where tb1.dataemissao BETWEEN @datainicial and @datafinal order by tb1.dataemissao"
            Else
                str = "SELECT tb1.id,tb1.exercicio,tb1.nr_certidao,tb1.dataemissao,tb1.cod_contrib_requerente,tb2.nome,tb1.sistema,tb1.cadastro" & " FROM tb_certidao_negativa as tb1 inner join tb_contribuinte as tb2 on tb1.cod_contrib_requerente = tb2.codigo " & " where tb1.dataemissao BETWEEN @datainicial and @datafinal and cod_contrib_requerente = @contribuinte order by tb1.dataemissao"
            End If

            Dim cmd As SqlCommand = New SqlCommand(str, conn)
            ' Turns "dd/mm/yyyy" text into "yyyy/mm/dd": characters 7 to 10 give the year, 3 to 6
            ' give "/mm/", and 1 to 2 the day. Input in another layout yields a mangled string.
            cmd.Parameters.Add("@datainicial", SqlDbType.VarChar, 10).Value = Mid(datainicial, 7, 4) & Mid(datainicial, 3, 4) & Mid(datainicial, 1, 2)
            cmd.Parameters.Add("@datafinal", SqlDbType.VarChar, 10).Value = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 4) & Mid(datafinal, 1, 2)
            If contribuinte <> "" Then
                cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If
            Try

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da As New SqlDataAdapter(cmd)
                ' Constraints are switched off so the fill does not reject rows on keys or nulls.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch myerror As OleDb.OleDbException
                ' Anything rethrown here reaches the outer catch, which ends the method silently.
                Throw New Exception("Erro BD : " & myerror.Message)
            Catch ex As Exception
                ' Other failures are shown and the method carries on: grid.DataSource is set to
                ' the empty DataSet, then ds.Tables(0) throws into the outer empty catch, so no
                ' columns are laid out.
                MsgBox(ex.Message)
            Finally
                ' Closes conn and disposes cmd on success and failure alike, before the grid is
                ' bound to the in-memory DataSet.
                conn.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = ds
            ' DataMember takes the filled table's name, "Table" by default from the adapter.
            grid.DataMember = ds.Tables(0).ToString
            ' Column indexes follow the SELECT list: id, exercicio, nr_certidao, dataemissao,
            ' cod_contrib_requerente, nome, sistema, cadastro; the id column gets no width.
            grid.Columns(0).Width = 0
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 70
            grid.Columns(3).Width = 70
            grid.Columns(4).Width = 70
            grid.Columns(5).Width = 250
            grid.Columns(6).Width = 80
            grid.Columns(7).Width = 80
            grid.Columns(0).HeaderText = "id"
            grid.Columns(1).HeaderText = "Exercício"
            grid.Columns(2).HeaderText = "Nr. Certidão"
            grid.Columns(3).HeaderText = "Dt. Emissão"
            grid.Columns(4).HeaderText = "Requerente"
            grid.Columns(5).HeaderText = "Nome"
            grid.Columns(6).HeaderText = "Sistema"
            grid.Columns(7).HeaderText = "Cadastro"

        Catch ex As Exception

        End Try

    End Sub

End Class
