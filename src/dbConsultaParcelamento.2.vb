' Backs an installment-agreement lookup screen: it fills the screen's combo boxes, runs agreement
' and agreement-detail queries into grids, and builds text summaries of an agreement's debts and
' of the address it refers to. Every query uses the shared connection conn. The two grid queries
' open it if it is closed and close it when done; the adapter-only lookups leave opening and
' closing to Fill. endereco_parcelado clears the class-level fields, then picks one Busca* loader
' by sistema. That loader overwrites the fields from its registry table, calling the contributor
' and street helpers along the way, and the returned text is built from the fields afterwards.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Public Class dbConsultaParcelamento
    ''' <summary>
    ''' Class-level state written by the Busca* loaders and reset at the start of
    ''' endereco_parcelado; endereco and razao_social are the ones that feed its returned text.
    ''' </summary>
    Dim cpf_cnpj As String = ""
    Dim rg_inscrestadual As String = ""
    Dim endereco As String = ""
    Dim bairro As String = ""
    Dim complemento As String = ""
    ''' <summary>
    ''' cidade and estado are Integer, so loaders that assign a column's ToString rely on implicit
    ''' string-to-integer conversion; a non-numeric value throws inside the loader.
    ''' </summary>
    Dim cidade As Integer = 0
    Dim estado As Integer = 0
    Dim cep As String = ""
    Dim setor As String = ""
    Dim quadra As String = ""
    Dim lote As String = ""
    Dim razao_social As String = ""

    ''' <summary>
    ''' Builds one text line listing every detail row of agreement id, in the query's order (debt,
    ''' subdebt, year, month, installment). For example, rows (2020,3,1,10,0) and (2020,4,1,10,0)
    ''' give "Débitos: Ano/Mês/Parcela/D/SB: 2020/3/1/10/0 -- 2020/4/1/10/0 -- ". No rows leaves
    ''' just the prefix, and any exception returns "Erro".
    ''' </summary>
    Public Function LerParcelados(ByVal id As Double)
        Try
            Dim strsql As String = ""
            ' Despite its name, strsql holds the result text here, not SQL.
            strsql = "Débitos: Ano/Mês/Parcela/D/SB: "
            Dim _DMenuPerfil As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_parcelamento_det where id = @id order by cddivida,cdsubdivida,ano,mes,parcela", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            da.Fill(_DMenuPerfil)
            For Each _drpermissao As DataRow In _DMenuPerfil.Tables(0).Rows
                strsql += _drpermissao("ano").ToString & "/" & _drpermissao("mes").ToString & "/" & _drpermissao("parcela").ToString & "/" & _drpermissao("cddivida").ToString & "/" & _drpermissao("cdsubdivida").ToString & " -- "
            Next
            Return strsql
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Resets the filter controls of the search screen; the combos are given -1 as their selected
    ''' value.
    ''' </summary>
    Public Sub Limpar()
        FrmConsultaParcelamento.CmbSistema.SelectedValue = -1
        FrmConsultaParcelamento.TxtCadastro.Text = ""
        FrmConsultaParcelamento.TxtDataIni.Text = ""
        FrmConsultaParcelamento.TxtDataFin.Text = ""
        FrmConsultaParcelamento.TxtContribuinte.Text = ""
        FrmConsultaParcelamento.CmbContribuinte.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Binds the contributor combo to contributors without dt_exclusao, sorted by name; it shows
    ''' nome and yields codigo. Any failure is swallowed and leaves the combo as it was.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmConsultaParcelamento.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmConsultaParcelamento.CmbContribuinte.DisplayMember = "nome"
            FrmConsultaParcelamento.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns "" when a contributor with this codigo exists and "Erro" when the count is zero.
    ''' There is no Try, so a failed query goes straight to the caller and the Close below is
    ''' skipped.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double)
        Dim comando1 As New SqlCommand("", conn)
        ' The number is concatenated into the SQL text; for example, codigo 15 gives "... where
        ' codigo = 15".
        comando1.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        comando1.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim valor As Integer = comando1.ExecuteScalar()
        ' Closes conn unconditionally, even if it was already open before this call.
        conn.Close()
        If valor = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Binds the system combo with display text "codigo - descricao" (for example, codigo 3 and
    ''' descricao "X" show "3 - X") and value codigo, sorted by codigo. Errors are swallowed.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmConsultaParcelamento.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmConsultaParcelamento.CmbSistema.DisplayMember = "coluna12"
            FrmConsultaParcelamento.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs the agreement search and binds the result to grid. Each non-empty filter argument adds
    ''' both a WHERE clause and a matching parameter, so the two blocks below must stay in step.
    ''' Column widths and headers are set by index, so the SELECT's column order must not change.
    ''' Errors while filling show a message box; any error after that is swallowed.
    ''' </summary>
    Public Sub Consulta(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal sistema As String, ByVal cadastro As String, ByVal contribuinte As String, ByVal chExclusao As Boolean)
        Dim myds As New DataSet
        Try
            ' Qtd_Paga counts rows in tb_cadastro_financeiro for the same cadastro, debt and
            ' subdebt that have a pagamento. A row's sistema must match the agreement's, except
            ' that when cddivida_parc is 99, rows with sistema 0 also count.
            Dim strsql As String = "SELECT tb_parcelamento.id, tb_parcelamento.data, tb_parcelamento.hora, tb_parcelamento.data_parcelamento, tb_parcelamento.vencimento, tb_parcelamento.qtd_parcela,(select count(*) from tb_cadastro_financeiro as finan where " & _
                                   "(finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=tb_parcelamento.cadastro and finan.cddivida=tb_parcelamento.cddivida_parc and finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc  and not finan.pagamento is null) as Qtd_Paga, " & _
                                   "tb_parcelamento.contribuinte, tb_contribuinte.nome, tb_parcelamento.sistema, tb_parcelamento.cadastro, tb_parcelamento.valor, tb_parcelamento.correcao, tb_parcelamento.multa, tb_parcelamento.juros, tb_parcelamento.valor_corrigido, tb_parcelamento.cddivida_parc, tb_parcelamento.cdsubdivida_parc, tb_parcelamento.usuario, tb_parcelamento.data_exclusao, tb_parcelamento.usuario_exclusao FROM tb_parcelamento inner join tb_contribuinte on tb_parcelamento.contribuinte = tb_contribuinte.codigo where not tb_parcelamento.id is null"



            ' The date filter applies only when both dates are filled. BETWEEN includes both ends.
            If datainicial <> "" And datafinal <> "" Then
                strsql += " and tb_parcelamento.data_parcelamento BETWEEN @datainicial and @datafinal"

            End If

            If contribuinte <> "" Then
                strsql += " and tb_parcelamento.contribuinte = @contribuinte"
            End If

            If cadastro <> "" Then
                strsql += " and tb_parcelamento.cadastro = @cadastro"
            End If

            If sistema <> "" Then
                strsql += " and tb_parcelamento.sistema = @sistema"
            End If

            ' When chExclusao is False, agreements with a data_exclusao are hidden; when True,
            ' they are listed too.
            If chExclusao = False Then
                strsql += " and tb_parcelamento.data_exclusao is null"

            End If

            strsql += " order by tb_parcelamento.id"

            Dim Comando As New SqlCommand(strsql, conn)

            If datainicial <> "" And datafinal <> "" Then
                ' Dates are read as dd/mm/yyyy: Mid takes characters 7–10, 4–5 and 1–2, so
                ' "05/03/2021" becomes "2021-03-05". The text is passed as a string for the server
                ' to convert.
                Comando.Parameters.AddWithValue("@datainicial", Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2))
                Comando.Parameters.AddWithValue("@datafinal", Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2))
            End If

            If contribuinte <> "" Then
                ' AddWithValue with a String gives a text parameter, which the server converts to
                ' compare with the column.
                Comando.Parameters.AddWithValue("@contribuinte", contribuinte)
            End If

            If cadastro <> "" Then
                Comando.Parameters.AddWithValue("@cadastro", cadastro)
            End If

            If sistema <> "" Then
                Comando.Parameters.AddWithValue("@sistema", sistema)
            End If

            Try

                If conn.State = ConnectionState.Closed Then conn.Open()

                Dim da As New SqlDataAdapter(Comando)

                ' Turned off before Fill so that constraint checks cannot throw while rows load.
                myds.EnforceConstraints = False

                da.Fill(myds)

            Catch myerror As OleDb.OleDbException
                Throw New Exception("Erro BD : " & myerror.Message)
            Catch ex As Exception
                ' After this message the code goes on to bind the grid. If Fill failed, myds has
                ' no table, so Tables(0) throws, the outer Catch swallows it, and the grid keeps
                ' its old data.
                MsgBox(ex.Message)
            Finally

                ' Runs on every path, closing conn even if it was open before this call, and
                ' disposing the command.
                conn.Close()

                Comando.Dispose()

            End Try
            grid.DataSource = myds
            ' Fill names its first table "Table", and that name is used as the DataMember.
            grid.DataMember = myds.Tables(0).ToString

            grid.RowHeadersVisible = False
            ' These indices follow the SELECT order, from 0 = id and 6 = Qtd_Paga through 20 =
            ' usuario_exclusao. A grid with fewer columns throws here, and the outer Catch
            ' swallows it.
            grid.Columns(0).Width = 120
            grid.Columns(1).Width = 80
            grid.Columns(2).Width = 80
            grid.Columns(3).Width = 130
            grid.Columns(4).Width = 80
            grid.Columns(5).Width = 100
            grid.Columns(6).Width = 100
            grid.Columns(7).Width = 70
            grid.Columns(8).Width = 150
            grid.Columns(9).Width = 70
            grid.Columns(10).Width = 70
            grid.Columns(11).Width = 70
            grid.Columns(12).Width = 70
            grid.Columns(13).Width = 70
            grid.Columns(14).Width = 70
            grid.Columns(15).Width = 110
            grid.Columns(16).Width = 70
            grid.Columns(17).Width = 70
            grid.Columns(18).Width = 80
            grid.Columns(19).Width = 110
            grid.Columns(20).Width = 120

            grid.Columns(0).HeaderText = "Nº Parcelamento"
            grid.Columns(1).HeaderText = "Data"
            grid.Columns(2).HeaderText = "Hora"
            grid.Columns(3).HeaderText = "Data Parcelamento"
            grid.Columns(4).HeaderText = "Vencimento"
            grid.Columns(5).HeaderText = "Qtd Parcelas"
            grid.Columns(6).HeaderText = "Parcelas Pg."
            grid.Columns(7).HeaderText = "Contribuinte"
            grid.Columns(8).HeaderText = "Nome"
            grid.Columns(9).HeaderText = "Sistema"
            grid.Columns(10).HeaderText = "Cadastro"
            grid.Columns(11).HeaderText = "Valor"
            grid.Columns(12).HeaderText = "Correção"
            grid.Columns(13).HeaderText = "Multa"
            grid.Columns(14).HeaderText = "Juros"
            grid.Columns(15).HeaderText = "Valor Corrigido"
            grid.Columns(16).HeaderText = "cddivida_parc"
            grid.Columns(17).HeaderText = "cdsubdivida_parc"
            grid.Columns(18).HeaderText = "Usuário"
            grid.Columns(19).HeaderText = "Data Exclusão"
            grid.Columns(20).HeaderText = "Usuário Exclusão"

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Clears the fields so that data from an earlier call cannot leak in. With a non-empty
    ''' seqsistema, it loads water (1), IPTU for exercise WkExercicio (2), or the fiscal record (3
    ''' or 4); sistema 6 loads the contributor whatever seqsistema holds. For any other sistema the
    ''' fields stay empty, giving "Ref. Contrib\Imovel: End.:  - ".
    ''' </summary>
    Public Function endereco_parcelado(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As String)
        Try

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


            If seqsistema <> "" Then

                If sistema = 1 Then 'agua
                    ' seqsistema is converted to Double at the call, so non-numeric text throws
                    ' here and the function returns "".
                    BuscaDadosAgua(seqsistema)
                End If

                If sistema = 2 Then
                    ' BuscaDadosIptu has no Try of its own; a missing row or a failed query
                    ' reaches the Catch below, and the function returns "".
                    BuscaDadosIptu(WkExercicio, seqsistema)
                End If


                If sistema = 3 Or sistema = 4 Then 'ISSqn e Taxas Diversas
                    BuscaDadosFiscal(seqsistema)
                End If

            End If

            If sistema = 6 Then
                ' BuscaContribuinteParc rethrows its errors, so a missing contributor also ends in
                ' "".
                BuscaContribuinteParc(contribuinte)

            End If

            ' Only the fiscal loader sets razao_social; for example, water cadastro data gives
            ' "Ref. Contrib\Imovel: End.: Rua A, N.º 10 - ".
            Dim endereco_parc As String = "Ref. Contrib\Imovel: End.: " & endereco & " - " & razao_social

            Return endereco_parc

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Lists the detail rows of one agreement into grid, sorted by debt, subdebt, year and
    ''' installment (month is not in this ORDER BY). It handles errors and binds the 14 columns the
    ''' same way Consulta does.
    ''' </summary>
    Public Sub DetalhamentoParcelamento(ByVal grid As DataGridView, ByVal parcelamento As String)
        Dim myds As New DataSet
        Try
            Dim strsql As String = "SELECT tb_parcelamento_det.id, tb_parcelamento_det.sistema, tb_parcelamento_det.cadastro, tb_parcelamento_det.ano, tb_parcelamento_det.mes, tb_parcelamento_det.parcela, tb_parcelamento_det.cddivida, tb_parcelamento_det.cdsubdivida, tb_parcelamento_det.vencimento, tb_parcelamento_det.valor, tb_parcelamento_det.correcao, tb_parcelamento_det.multa, tb_parcelamento_det.juros,tb_parcelamento_det.valor_corrigido from tb_parcelamento_det where tb_parcelamento_det.id= @parcelamento"

            strsql += " order by tb_parcelamento_det.cddivida,tb_parcelamento_det.cdsubdivida,tb_parcelamento_det.ano,tb_parcelamento_det.parcela"
            Dim Comando As New SqlCommand(strsql, conn)
            ' If(parcelamento, "") turns Nothing into "" before the parameter is added.
            Comando.Parameters.AddWithValue("@parcelamento", If(parcelamento, ""))

            Try

                If conn.State = ConnectionState.Closed Then conn.Open()

                Dim da As New SqlDataAdapter(Comando)
                ' A 240-second timeout, set before Fill runs the command.
                Comando.CommandTimeout = 240
                myds.EnforceConstraints = False

                da.Fill(myds)

            Catch myerror As OleDb.OleDbException
                Throw New Exception("Erro BD : " & myerror.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally

                conn.Close()

                Comando.Dispose()

            End Try
            grid.DataSource = myds
            grid.DataMember = myds.Tables(0).ToString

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
    ''' Loads the first water-connection row for cadastro into the fields. The address is the street
    ''' name plus the number, such as "Rua A, N.º 10". No row, or any other error, shows a message
    ''' box; fields assigned before the failure keep their new values and the rest keep their
    ''' earlier ones.
    ''' </summary>
    Public Sub BuscaDadosAgua(ByVal cadastro As Double)
        Try
            Dim _DMenuPerfil As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(_DMenuPerfil)
            Dim _drpermissao As DataRow
            _drpermissao = _DMenuPerfil.Tables(0).Rows(0)

            ' The contribuinte column value is converted to the helper's Integer parameter; a
            ' DBNull there throws and is caught below.
            cpf_cnpj = BuscaCPFCNPJContribuinte(_drpermissao("contribuinte"))
            rg_inscrestadual = BuscaRGContribuinte(_drpermissao("contribuinte"))
            endereco = BuscaLogradouro(_drpermissao("cod_logradouro")) & ", N.º " & _drpermissao("numero").ToString
            bairro = _drpermissao("bairro").ToString
            complemento = _drpermissao("complemento").ToString
            If Not IsDBNull(_drpermissao("cidade")) Then
                cidade = _drpermissao("cidade").ToString
            End If
            If Not IsDBNull(_drpermissao("uf")) Then
                estado = _drpermissao("uf").ToString
            End If

            cep = _drpermissao("cep").ToString
            setor = _drpermissao("cod_setor").ToString
            quadra = _drpermissao("quadra").ToString
            lote = _drpermissao("lote").ToString
            razao_social = ""

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the fiscal-registry row. CPF/CNPJ and RG start as the contributor's values and are
    ''' replaced by the row's own cpfcnpj and inscr_estadual when those are not null. This is the
    ''' only loader that fills razao_social; it clears setor, quadra and lote.
    ''' </summary>
    Public Sub BuscaDadosFiscal(ByVal cadastro As Double)
        Try
            Dim _DMenuPerfil As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(_DMenuPerfil)
            Dim _drpermissao As DataRow
            _drpermissao = _DMenuPerfil.Tables(0).Rows(0)

            cpf_cnpj = BuscaCPFCNPJContribuinte(_drpermissao("contribuinte"))

            If Not IsDBNull(_drpermissao("cpfcnpj")) Then
                cpf_cnpj = _drpermissao("cpfcnpj")
            End If

            rg_inscrestadual = BuscaRGContribuinte(_drpermissao("contribuinte"))

            If Not IsDBNull(_drpermissao("inscr_estadual")) Then
                rg_inscrestadual = _drpermissao("inscr_estadual")
            End If

            endereco = BuscaLogradouro(_drpermissao("logradouro")) & ", N.º " & _drpermissao("numero").ToString
            bairro = _drpermissao("bairro").ToString
            complemento = _drpermissao("complemento").ToString
            If Not IsDBNull(_drpermissao("cidade")) Then
                cidade = _drpermissao("cidade")
            End If
            If Not IsDBNull(_drpermissao("uf")) Then
                estado = _drpermissao("uf")
            End If

            cep = _drpermissao("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = _drpermissao("razaosocial").ToString

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the IPTU row for one exercise and cadastro, with no error handling, so any failure
    ''' goes to the caller. bairro is overwritten only when not null, and cep is never assigned
    ''' here, so both keep their earlier values otherwise.
    ''' </summary>
    Public Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim _DMenuPerfil As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.Fill(_DMenuPerfil)
        Dim _drpermissao As DataRow
        _drpermissao = _DMenuPerfil.Tables(0).Rows(0)

        cpf_cnpj = BuscaCPFCNPJContribuinte(_drpermissao("contribuinte"))
        rg_inscrestadual = BuscaRGContribuinte(_drpermissao("contribuinte"))
        ' The street code is passed as text and converted to BuscaLogradouro's Integer parameter;
        ' an empty code throws at this call.
        endereco = BuscaLogradouro(_drpermissao("codigo_logradouro").ToString) & ", N.º " & _drpermissao("numero").ToString
        If Not IsDBNull(_drpermissao("bairro")) Then
            bairro = _drpermissao("bairro").ToString
        End If

        complemento = _drpermissao("complemento").ToString
        If Not IsDBNull(_drpermissao("cidade")) Then
            cidade = _drpermissao("cidade").ToString
        End If
        If Not IsDBNull(_drpermissao("uf")) Then
            estado = _drpermissao("uf").ToString
        End If

        setor = _drpermissao("codigo_setor").ToString
        quadra = _drpermissao("quadra").ToString
        lote = _drpermissao("lote_inscricao").ToString
        razao_social = ""

    End Sub
    ''' <summary>
    ''' Returns the contributor's nome, "" when nome is null, and "Erro" when no row exists or the
    ''' query fails.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim retorno As String = ""
            Dim _DMenuPerfil As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(_DMenuPerfil)
            Dim _drpermissao As DataRow
            _drpermissao = _DMenuPerfil.Tables(0).Rows(0)

            If Not IsDBNull(_drpermissao("nome")) Then
                retorno = _drpermissao("nome").ToString

            End If

            Return retorno

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Returns the CNPJ when it is non-null and non-empty, and otherwise the CPF. For example, cpf
    ''' "A" and cnpj "" give "A". It returns "" on a missing contributor or any error.
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim retorno As String = ""
            Dim _DMenuPerfil As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(_DMenuPerfil)
            Dim _drpermissao As DataRow
            _drpermissao = _DMenuPerfil.Tables(0).Rows(0)

            If Not IsDBNull(_drpermissao("cpf")) Then
                retorno = _drpermissao("cpf").ToString

            End If
            ' With And, both sides are evaluated, but ToString on a DBNull gives "", so the second
            ' test does not throw.
            If Not IsDBNull(_drpermissao("cnpj")) And _drpermissao("cnpj").ToString <> "" Then
                retorno = _drpermissao("cnpj").ToString
            End If

            Return retorno

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the contributor's rg, or "" when it is null, when the contributor is missing, or on
    ''' any error.
    ''' </summary>
    Public Function BuscaRGContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim retorno As String = ""
            Dim _DMenuPerfil As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(_DMenuPerfil)
            Dim _drpermissao As DataRow
            _drpermissao = _DMenuPerfil.Tables(0).Rows(0)

            If Not IsDBNull(_drpermissao("rg")) Then
                retorno = _drpermissao("rg").ToString

            End If

            Return retorno

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Fills the fields from the contributor's own record; the address uses its logradouro text
    ''' directly, with no street-code lookup. A null rg or cpf leaves that field as it was. Errors
    ''' are rethrown to the caller.
    ''' </summary>
    Public Sub BuscaContribuinteParc(ByVal Contribuinte As Integer)
        Try
            Dim _DMenuPerfil As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(_DMenuPerfil)
            Dim _drpermissao As DataRow
            _drpermissao = _DMenuPerfil.Tables(0).Rows(0)
            If Not IsDBNull(_drpermissao("rg")) Then
                rg_inscrestadual = _drpermissao("rg").ToString
            End If
            If Not IsDBNull(_drpermissao("cpf")) Then
                cpf_cnpj = _drpermissao("cpf").ToString
            End If
            If Not IsDBNull(_drpermissao("cnpj")) And _drpermissao("cnpj").ToString <> "" Then
                cpf_cnpj = _drpermissao("cnpj").ToString
            End If
            endereco = _drpermissao("logradouro").ToString & ", N.º " & _drpermissao("numero").ToString
            bairro = _drpermissao("bairro").ToString
            complemento = _drpermissao("complemento").ToString
            If Not IsDBNull(_drpermissao("cidade")) Then cidade = _drpermissao("cidade").ToString
            If Not IsDBNull(_drpermissao("uf")) Then estado = _drpermissao("uf").ToString
            cep = _drpermissao("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = ""
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Returns the name of a street without dt_exclusao, or "Erro" when no row matches or the query
    ''' fails, so an address can read "Erro, N.º 10". A null name gives "".
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim retorno As String = ""
            Dim _DMenuPerfil As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(_DMenuPerfil)
            Dim _drpermissao As DataRow
            _drpermissao = _DMenuPerfil.Tables(0).Rows(0)

            If Not IsDBNull(_drpermissao("nome")) Then
                retorno = _drpermissao("nome").ToString
            End If


            Return retorno

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
