Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices


''' <summary>
''' Backs the installment-agreement lookup form: it fills the form's system and taxpayer combo
''' boxes, loads the agreements matching the chosen filters into a grid, and loads the debts of a
''' chosen agreement into a second grid. It also builds a text describing an agreement's debts and a
''' one-line address reference for an agreement. For the address, endereco_parcelado clears the
''' shared address fields, then calls one Busca* loader chosen by system code. That loader fills the
''' fields through BuscaLogradouro, BuscaCPFCNPJContribuinte and BuscaRGContribuinte. Each query
''' lets its adapter or command open the connection and closes it afterwards.
''' </summary>
Public Class dbConsultaParcelamento

    ''' <summary>
    ''' These fields are shared state written by the Busca* loaders and read by endereco_parcelado;
    ''' endereco_parcelado resets them all before every lookup so values from a previous agreement
    ''' never leak into the next one.
    ''' </summary>
    Dim cpf_cnpj As String = ""
    Dim rg_inscrestadual As String = ""
    Dim endereco As String = ""
    Dim bairro As String = ""
    Dim complemento As String = ""
    ''' <summary>
    ''' cidade and estado are Integers, so the values the loaders assign to them are converted on
    ''' assignment.
    ''' </summary>
    Dim cidade As Integer = 0
    Dim estado As Integer = 0
    Dim cep As String = ""
    Dim setor As String = ""
    Dim quadra As String = ""
    Dim lote As String = ""
    Dim razao_social As String = ""

    ''' <summary>
    ''' Returns one string listing every debt row of agreement id, in the order debt code, sub-debt
    ''' code, year, month, installment.
    ''' </summary>
    Public Function LerParcelados(ByVal id As Double)
        Try
            ' The prefix names the slash-separated order used for each entry; with no detail rows
            ' the prefix alone is returned.
            Dim texto As String = "Débitos: Ano/Mês/Parcela/D/SB: "
            Dim dtsDetalhes As New DataSet
            Dim sdaDetalhes As New SqlClient.SqlDataAdapter("Select * from tb_parcelamento_det where id = @id order by cddivida,cdsubdivida,ano,mes,parcela", conn)
            ' The Double id is bound to an Int parameter, so it must be a whole number within Int
            ' range.
            sdaDetalhes.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            sdaDetalhes.Fill(dtsDetalhes)
            For Each row As DataRow In dtsDetalhes.Tables(0).Rows
                ' Each row adds "ano/mes/parcela/cddivida/cdsubdivida -- ", so the text always
                ' ends with the separator after the last entry.
                texto = texto & row("ano").ToString() & "/" & row("mes").ToString() & "/" & row("parcela").ToString() & "/" & row("cddivida").ToString() & "/" & row("cdsubdivida").ToString() & " -- "
            Next
            Return texto
        Catch ex As Exception
            ' Any failure, including a query error, yields the literal "Erro" instead of a partial
            ' list.
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Resets every filter control on the consultation form, so the next Consulta call runs with
    ''' empty filters.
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
    ''' Binds the taxpayer combo to all taxpayers not soft-deleted (dt_exclusao null), sorted by
    ''' name, showing nome and returning codigo as the selected value.
    ''' </summary>
    Public Sub AlimentaContribuinte()

        Try
            Dim sdaContrib As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dtsContrib As New DataSet
            ' Errors are swallowed, leaving the combo unbound and empty.
            sdaContrib.Fill(dtsContrib)
            FrmConsultaParcelamento.CmbContribuinte.DataSource = dtsContrib.Tables(0).DefaultView
            FrmConsultaParcelamento.CmbContribuinte.DisplayMember = "nome"
            FrmConsultaParcelamento.CmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns "Erro" when no taxpayer has this code and an empty string when at least one does;
    ''' callers test the result for "Erro".
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double)

        Dim cmVer As New SqlClient.SqlCommand("", conn)
        Dim totren As Integer
        cmVer.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmVer.Connection = conn
        ' The connection is opened only if closed, but it is always closed afterwards, even when
        ' it was already open on entry.
        If conn.State = ConnectionState.Closed Then conn.Open()
        totren = cmVer.ExecuteScalar
        conn.Close()

        'Verificando se existe

        If totren = 0 Then
            Return "Erro"
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Binds the system combo to every row of tb_sistemas, sorted by code, with a display column
    ''' built as "codigo - descricao" and the code as the value.
    ''' </summary>
    Public Sub AlimentaSistema()

        Try
            Dim sdaSistema As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim dtsSistema As New DataSet
            sdaSistema.Fill(dtsSistema)
            FrmConsultaParcelamento.CmbSistema.DataSource = dtsSistema.Tables(0).DefaultView
            FrmConsultaParcelamento.CmbSistema.DisplayMember = "coluna12"
            FrmConsultaParcelamento.CmbSistema.ValueMember = "codigo"


        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Loads agreements into grid. Every filter argument left as an empty string is ignored. With
    ''' chexclusao False, agreements that have a data_exclusao are hidden.
    ''' </summary>
    Public Sub Consulta(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal sistema As String, ByVal cadastro As String, ByVal contribuinte As String, ByVal chexclusao As Boolean)
        Try
            Dim dtsliginscri As New DataSet

            ' Qtd_Paga counts the paid financial entries (pagamento not null) that belong to this
            ' agreement. An entry matches on cadastro, on the agreement's cddivida_parc and
            ' cdsubdivida_parc, and on the same system. When the agreement's debt code is 99,
            ' entries under system 0 also match.
            Dim sql As String = "SELECT tb_parcelamento.id, tb_parcelamento.data, tb_parcelamento.hora, tb_parcelamento.data_parcelamento, tb_parcelamento.vencimento, tb_parcelamento.qtd_parcela,(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=tb_parcelamento.cadastro and finan.cddivida=tb_parcelamento.cddivida_parc and finan.cdsubdivida=tb_parcelamento.cdsubdivida_parc  and not finan.pagamento is null) as Qtd_Paga, tb_parcelamento.contribuinte, tb_contribuinte.nome, tb_parcelamento.sistema, tb_parcelamento.cadastro, tb_parcelamento.valor, tb_parcelamento.correcao, tb_parcelamento.multa, tb_parcelamento.juros, tb_parcelamento.valor_corrigido, tb_parcelamento.cddivida_parc, tb_parcelamento.cdsubdivida_parc, tb_parcelamento.usuario, tb_parcelamento.data_exclusao, tb_parcelamento.usuario_exclusao FROM tb_parcelamento inner join tb_contribuinte on tb_parcelamento.contribuinte = tb_contribuinte.codigo where not tb_parcelamento.id is null"

            ' BETWEEN includes both ends, so agreements dated on the start or end day are listed.
            If datainicial <> "" Then
                ' The date range is keyed only on datainicial, so datafinal must be filled
                ' whenever datainicial is.
                sql &= " and tb_parcelamento.data_parcelamento BETWEEN @dataini and @datafin"
            End If
            If contribuinte <> "" Then
                sql &= " and tb_parcelamento.contribuinte = @contribuinte"
            End If
            If cadastro <> "" Then
                sql &= " and tb_parcelamento.cadastro = @cadastro"
            End If
            If sistema <> "" Then
                sql &= " and tb_parcelamento.sistema = @sistema"
            End If
            If chexclusao = False Then
                sql &= " and tb_parcelamento.data_exclusao is null"
            End If
            sql &= " order by tb_parcelamento.id"
            ' Each placeholder added above gets its parameter below under the same condition, so
            ' SQL text and parameter list always stay in step.
            Dim comando As New SqlClient.SqlCommand(sql, CadSis.conn)
            If datainicial <> "" Then
                ' Dates arrive as dd/mm/yyyy and are reordered into yyyy-mm-dd by character
                ' position. Input in any other layout produces a wrong or invalid value.
                comando.Parameters.AddWithValue("@dataini", Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2))
                comando.Parameters.AddWithValue("@datafin", Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2))
            End If
            If contribuinte <> "" Then
                comando.Parameters.AddWithValue("@contribuinte", contribuinte)
            End If
            If cadastro <> "" Then
                comando.Parameters.AddWithValue("@cadastro", cadastro)
            End If
            If sistema <> "" Then
                comando.Parameters.AddWithValue("@sistema", sistema)
            End If
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim sqladp As SqlClient.SqlDataAdapter
                sqladp = New SqlClient.SqlDataAdapter(comando)
                dtsliginscri.EnforceConstraints = False
                sqladp.Fill(dtsliginscri)
            Catch sqlex As OleDbException
                Throw New Exception("Erro BD : " & sqlex.Message)
            Catch ex As Exception
                ' A failed Fill only shows a message box. The dataset then has no table, so the
                ' Tables(0) access below throws and the outer handler silently leaves the grid as
                ' it was.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comando.Dispose()
            End Try

            grid.DataSource = dtsliginscri
            ' DataTable.ToString yields the table name, which binds the grid to the single result
            ' table.
            grid.DataMember = dtsliginscri.Tables(0).ToString

            grid.RowHeadersVisible = False

            ' The widths and headers below address columns by position. They rely on the SELECT
            ' order above, which yields exactly 21 columns (indexes 0 to 20), so adding or moving
            ' a selected column shifts every label.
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
    ''' Returns "Ref. Contrib\Imovel: End.: " followed by the address, " - " and the company name,
    ''' taken from the registration of the given system. For example, a fiscal registration on
    ''' street X, number 10, company Y gives "Ref. Contrib\Imovel: End.: X, N.º 10 - Y".
    ''' </summary>
    Public Function endereco_parcelado(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As String)

        ' Clearing all shared fields first matters because each loader sets only some of them, for
        ' example the IPTU loader never sets cep.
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
            ' System 1 reads the water connection, 2 the property-tax record for exercise
            ' WkExercicio, and 3 or 4 the fiscal registration. These lookups run only when a
            ' registration number is given; seqsistema is converted to a number for them.
            If seqsistema <> "" Then
                If sistema = 1 Then
                    BuscaDadosAgua(seqsistema)
                End If
                If sistema = 2 Then
                    BuscaDadosIptu(WkExercicio, seqsistema)
                End If
                If sistema = 3 Or sistema = 4 Then
                    BuscaDadosFiscal(seqsistema)
                End If
            End If
            ' System 6 ignores seqsistema and takes the address from the taxpayer record itself.
            ' Any other system code returns the prefix with an empty address followed by " - ".
            If sistema = 6 Then
                BuscaContribuinteParc(contribuinte)
            End If

            ' Only endereco and razao_social reach the returned text. Water, IPTU and taxpayer
            ' lookups leave razao_social empty, so their text ends with " - ".
            Return "Ref. Contrib\Imovel: End.: " & endereco & " - " & razao_social
        Catch ex As Exception
            ' Exceptions that reach here come from the IPTU and taxpayer loaders, which do not
            ' handle their own errors, and turn the whole result into an empty string.
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Loads the debt rows of one agreement into grid, sorted by debt code, sub-debt code, year and
    ''' installment; month is not a sort key here, unlike LerParcelados.
    ''' </summary>
    Public Sub DetalhamentoParcelamento(ByVal grid As DataGridView, ByVal parcelamento As String)
        Try
            Dim dtsliginscri As New DataSet

            Dim sql As String = "SELECT tb_parcelamento_det.id, tb_parcelamento_det.sistema, tb_parcelamento_det.cadastro, tb_parcelamento_det.ano, tb_parcelamento_det.mes, tb_parcelamento_det.parcela, tb_parcelamento_det.cddivida, tb_parcelamento_det.cdsubdivida, tb_parcelamento_det.vencimento, tb_parcelamento_det.valor, tb_parcelamento_det.correcao, tb_parcelamento_det.multa, tb_parcelamento_det.juros,tb_parcelamento_det.valor_corrigido from tb_parcelamento_det where tb_parcelamento_det.id= @parcelamento"

            sql &= " order by tb_parcelamento_det.cddivida,tb_parcelamento_det.cdsubdivida,tb_parcelamento_det.ano,tb_parcelamento_det.parcela"
            Dim comando As New SqlClient.SqlCommand(sql, CadSis.conn)
            comando.Parameters.AddWithValue("@parcelamento", parcelamento)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim sqladp As SqlClient.SqlDataAdapter
                sqladp = New SqlClient.SqlDataAdapter(comando)
                ' The adapter runs this same command object, so the 240-second timeout set after
                ' creating it still applies to the Fill below.
                comando.CommandTimeout = 240
                dtsliginscri.EnforceConstraints = False
                sqladp.Fill(dtsliginscri)
            Catch sqlex As OleDbException
                Throw New Exception("Erro BD : " & sqlex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comando.Dispose()
            End Try

            grid.DataSource = dtsliginscri
            grid.DataMember = dtsliginscri.Tables(0).ToString

            grid.RowHeadersVisible = False

            ' As in Consulta, columns are addressed by position and rely on the SELECT above
            ' returning exactly 14 columns (indexes 0 to 13).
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
    ''' Fills the shared address fields from the water connection record with this registration
    ''' number. Only the first matching row is used.
    ''' </summary>
    Public Sub BuscaDadosAgua(ByVal cadastro As Double)
        Try
            Dim sdaContrib As New SqlClient.SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            Dim dtsContrib As New DataSet
            sdaContrib.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sdaContrib.Fill(dtsContrib)
            ' With no matching row, Rows(0) throws. The handler shows the exception and keeps any
            ' fields already set, so endereco_parcelado still returns text.
            Dim row As DataRow = dtsContrib.Tables(0).Rows(0)
            ' The document numbers come from the taxpayer linked to the connection;
            ' BuscaCPFCNPJContribuinte prefers CNPJ over CPF.
            cpf_cnpj = BuscaCPFCNPJContribuinte(row("contribuinte"))
            rg_inscrestadual = BuscaRGContribuinte(row("contribuinte"))
            ' The street name is looked up by code. A missing or excluded street gives "Erro", so
            ' the address reads, for example, "Erro, N.º 15".
            endereco = BuscaLogradouro(row("cod_logradouro")) & ", N.º " & row("numero").ToString
            bairro = row("bairro").ToString
            complemento = row("complemento").ToString
            If Not IsDBNull(row("cidade")) Then cidade = row("cidade").ToString
            If Not IsDBNull(row("uf")) Then estado = row("uf").ToString
            cep = row("cep").ToString
            setor = row("cod_setor").ToString
            quadra = row("quadra").ToString
            lote = row("lote").ToString
            razao_social = ""


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the shared fields from the fiscal registration record. This is the only loader that
    ''' sets razao_social, so only systems 3 and 4 show a company name.
    ''' </summary>
    Public Sub BuscaDadosFiscal(ByVal cadastro As Double)
        Try
            Dim sdaContrib As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            Dim dtsContrib As New DataSet
            sdaContrib.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sdaContrib.Fill(dtsContrib)
            Dim row As DataRow = dtsContrib.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(row("contribuinte"))
            ' The registration's own CPF/CNPJ and state registration, when present, replace the
            ' values read from the linked taxpayer.
            If Not IsDBNull(row("cpfcnpj")) Then cpf_cnpj = row("cpfcnpj")
            rg_inscrestadual = BuscaRGContribuinte(row("contribuinte"))
            If Not IsDBNull(row("inscr_estadual")) Then rg_inscrestadual = row("inscr_estadual")
            endereco = BuscaLogradouro(row("logradouro")) & ", N.º " & row("numero").ToString
            bairro = row("bairro").ToString
            complemento = row("complemento").ToString
            If Not IsDBNull(row("cidade")) Then cidade = row("cidade")
            If Not IsDBNull(row("uf")) Then estado = row("uf")
            cep = row("cep").ToString
            ' Fiscal registrations have no sector, block or lot, so those fields are cleared
            ' explicitly.
            setor = ""
            quadra = ""
            lote = ""
            razao_social = row("razaosocial").ToString

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the shared fields from the property-tax record of the given exercise and registration.
    ''' It has no error handling, so a missing row or failed query propagates to the caller.
    ''' </summary>
    Public Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)

        Dim sdaContrib As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        Dim dtsContrib As New DataSet
        sdaContrib.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        sdaContrib.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        sdaContrib.Fill(dtsContrib)
        Dim row As DataRow = dtsContrib.Tables(0).Rows(0)
        cpf_cnpj = BuscaCPFCNPJContribuinte(row("contribuinte"))
        rg_inscrestadual = BuscaRGContribuinte(row("contribuinte"))
        ' The street code is passed as text and converted to Integer when BuscaLogradouro is
        ' called.
        endereco = BuscaLogradouro(row("codigo_logradouro").ToString) & ", N.º " & row("numero").ToString
        ' A null bairro leaves the field at the value set earlier, which endereco_parcelado has
        ' cleared to an empty string; cep is never set here.
        If Not IsDBNull(row("bairro")) Then bairro = (row("bairro").ToString)
        complemento = row("complemento").ToString
        If Not IsDBNull(row("cidade")) Then cidade = row("cidade").ToString
        If Not IsDBNull(row("uf")) Then estado = row("uf").ToString
        setor = row("codigo_setor").ToString
        quadra = row("quadra").ToString
        lote = row("lote_inscricao").ToString
        razao_social = ""


    End Sub
    ''' <summary>
    ''' Returns the taxpayer's name, an empty string when the name is null, and "Erro" when the
    ''' taxpayer is missing or the query fails.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)

        Try
            Dim nome As String = ""
            Dim sdaContribuinte As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            Dim dtsContribuinte As New DataSet
            sdaContribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sdaContribuinte.Fill(dtsContribuinte)
            Dim row As DataRow = dtsContribuinte.Tables(0).Rows(0)
            If Not IsDBNull(row("nome")) Then nome = row("nome").ToString
            Return nome
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Returns the taxpayer's CPF, replaced by the CNPJ when that is non-empty. For example, a
    ''' record with both filled returns the CNPJ.
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim nome As String = ""
            Dim sdaContribuinte As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            Dim dtsContribuinte As New DataSet
            sdaContribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sdaContribuinte.Fill(dtsContribuinte)
            Dim row As DataRow = dtsContribuinte.Tables(0).Rows(0)
            If Not IsDBNull(row("cpf")) Then nome = row("cpf").ToString
            ' And evaluates both sides, but a null cnpj converts to an empty string, so the second
            ' test simply fails.
            If Not IsDBNull(row("cnpj")) And row("cnpj").ToString <> "" Then nome = row("cnpj").ToString
            Return nome
        Catch ex As Exception
        End Try
        ' Unlike BuscaNomeContribuinte, a missing taxpayer or failed query yields an empty string,
        ' not "Erro".
        Return ""
    End Function
    ''' <summary>
    ''' Returns the taxpayer's RG, or an empty string when it is null, the taxpayer is missing or
    ''' the query fails.
    ''' </summary>
    Public Function BuscaRGContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim nome As String = ""
            Dim sdaContribuinte As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            Dim dtsContribuinte As New DataSet
            sdaContribuinte.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sdaContribuinte.Fill(dtsContribuinte)
            Dim row As DataRow = dtsContribuinte.Tables(0).Rows(0)
            If Not IsDBNull(row("rg")) Then nome = row("rg").ToString
            Return nome
        Catch ex As Exception
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Fills the shared fields from the taxpayer record for system 6. The street is stored there as
    ''' text, so BuscaLogradouro is not used.
    ''' </summary>
    Public Sub BuscaContribuinteParc(ByVal Contribuinte As Integer)
        Try
            Dim sdaContrib As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            Dim dtsContrib As New DataSet
            sdaContrib.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sdaContrib.Fill(dtsContrib)
            Dim row As DataRow = dtsContrib.Tables(0).Rows(0)
            If Not IsDBNull(row("rg")) Then rg_inscrestadual = row("rg").ToString
            If Not IsDBNull(row("cpf")) Then cpf_cnpj = row("cpf").ToString
            ' CNPJ overrides CPF when non-empty, the same precedence as BuscaCPFCNPJContribuinte.
            If Not IsDBNull(row("cnpj")) And row("cnpj").ToString <> "" Then cpf_cnpj = row("cnpj").ToString
            endereco = row("logradouro").ToString & ", N.º " & row("numero").ToString
            bairro = row("bairro").ToString
            complemento = row("complemento").ToString
            If Not IsDBNull(row("cidade")) Then cidade = row("cidade").ToString
            If Not IsDBNull(row("uf")) Then estado = row("uf").ToString
            cep = row("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = ""

        Catch ex As Exception
            ' The exception is rethrown, and endereco_parcelado turns it into an empty result.
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Returns the name of a street that has not been soft-deleted. It returns "Erro" when no such
    ''' street exists, because Rows(0) then throws, and an empty string when the name is null.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim nome As String = ""
            Dim sdaContribuinte As New SqlClient.SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            Dim dtsContribuinte As New DataSet
            sdaContribuinte.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            sdaContribuinte.Fill(dtsContribuinte)
            Dim row As DataRow = dtsContribuinte.Tables(0).Rows(0)
            If Not IsDBNull(row("nome")) Then nome = row("nome").ToString
            Return nome
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
End Class
