' Builds and shows a Stimulsoft report listing fiscal registry records, filtered by whatever the
' user set on the form. On load, four combos are filled from the database. The button handler
' first checks the code range. It then picks one of two base SELECTs, depending on whether a CNAE
' is chosen, and loads one of three report templates. Next it re-points the template's database
' and sets report variables, then appends filter clauses and a final ORDER BY to the SQL. That SQL
' goes into DataBand1's source before the report is compiled and shown. Key handlers keep the text
' boxes numeric and let Delete clear a combo.
Imports System.Data.SqlClient
Imports Stimulsoft.Report

Public Class FrmRelCadastroFiscal
    ''' <summary>
    ''' The steps run in a fixed order. Validate, build the base SELECT, load the template, set the
    ''' connection and variables, append the extra WHERE clauses, and only then assign the SQL and
    ''' compile. Assigning the SQL before the appends would lose every filter.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Both code boxes blank means no range is applied. If only one is filled, the handler
        ' stops with a message, so a one-sided range is never sent on.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then

            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                Exit Sub
            End If

            ' Val compares the codes as numbers, not text. With "9" and "10", 9 > 10 is false and
            ' the range passes, although a text comparison would reject it. With "20" and "3" the
            ' range is rejected.
            If Val(TxtCodigoIni.Text) > Val(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                Exit Sub
            End If

        End If

        Dim WkSql As String = ""

        Dim report As New StiReport

        ' The two SELECTs differ only by the inner join to tb_cadastro_fiscal_cnae. That join is
        ' added only when a CNAE is chosen, because the CNAE filter appended later refers to that
        ' table.
        If CmbCnae.Text = "" Then
            ' Left joins keep each record even when its exemption type, street, city, state,
            ' taxpayer or message has no match; those columns then come back NULL. A state is
            ' joined only when it also matches the joined city's EstadoID. The WHERE keeps records
            ' whose exemption type has codigo_sistema 3 or whose exemption row is absent. When
            ' @Codigo_Inicial or @Codigo_Final is NULL, isnull substitutes the row's own cadastro,
            ' so that bound compares cadastro with itself and never excludes a row.
            WkSql = "SELECT dbo.tb_cadastro_fiscal.cadastro, dbo.tb_cadastro_fiscal.contribuinte, " +
                                   "dbo.tb_contribuinte.nome AS NomeContribuinte, dbo.tb_contribuinte.cpf AS CPFContribuinte, " +
                                   "dbo.tb_contribuinte.rg AS RGContribuinte, dbo.tb_contribuinte.cnpj AS CNPJContribuinte, " +
                                   "dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_cadastro_fiscal.nomefantasia, " +
                                   "dbo.tb_cadastro_fiscal.pessoa, dbo.tb_cadastro_fiscal.data_abertura, " +
                                   "dbo.tb_cadastro_fiscal.cpfcnpj, dbo.tb_cadastro_fiscal.rg, " +
                                   "dbo.tb_cadastro_fiscal.inscr_estadual, dbo.tb_cadastro_fiscal.logradouro, " +
                                   "dbo.tb_logradouro.nome AS LogradouroDesc, dbo.tb_cadastro_fiscal.numero, " +
                                   "dbo.tb_cadastro_fiscal.bairro, dbo.tb_cadastro_fiscal.complemento, " +
                                   "dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla, " +
                                   "dbo.tb_cadastro_fiscal.cep, dbo.tb_cadastro_fiscal.tel_residencial, " +
                                   "dbo.tb_cadastro_fiscal.tel_comercial, dbo.tb_cadastro_fiscal.celular, " +
                                   "dbo.tb_cadastro_fiscal.inscr_municipal, dbo.tb_cadastro_fiscal.atividade_principal, " +
                                   "dbo.tb_cadastro_fiscal.data_cancelamento, dbo.tb_cadastro_fiscal.qtd_funcionario, " +
                                   "dbo.tb_cadastro_fiscal.area_predio, " +
                                   "dbo.tb_cadastro_fiscal.codigo_isencao, dbo.tb_tipoisencao.descricao AS TipoIsencaoDesc, " +
                                   "dbo.tb_cadastro_fiscal.codigo_mensagem, dbo.tb_mensagens.descricao AS MensagemDesc, " +
                                   "dbo.tb_cadastro_fiscal.endereco_entrega, " +
                                   "dbo.tb_cadastro_fiscal.numero_entrega, dbo.tb_cadastro_fiscal.bairro_entrega, " +
                                   "dbo.tb_cadastro_fiscal.complemento_entrega, cidades_entrega.CidNome AS CidNomeEntrega, " +
                                   "estados_entrega.EstadoSigla AS EstadoSiglaEntrega, " +
                                   "dbo.tb_cadastro_fiscal.cep_entrega, dbo.tb_cadastro_fiscal.codigo_escritorio, " +
                                   "dbo.tb_cadastro_fiscal.codigo_cnae_principal, " +
                                   "dbo.tb_cadastro_fiscal.codigo_cnae_secundario, " +
                                   "dbo.tb_cadastro_fiscal.regime, " +
                                   "dbo.tb_cadastro_fiscal.notaeletronica " +
                                   "FROM dbo.tb_cadastro_fiscal " +
                                   "LEFT JOIN dbo.tb_tipoisencao ON dbo.tb_cadastro_fiscal.codigo_isencao = dbo.tb_tipoisencao.codigo " +
                                   "LEFT JOIN dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = dbo.tb_logradouro.codigo " +
                                   "LEFT JOIN dbo.tb_cidades ON dbo.tb_cadastro_fiscal.cidade = dbo.tb_cidades.CidadeID " +
                                   "LEFT JOIN dbo.tb_estados ON dbo.tb_cadastro_fiscal.uf = dbo.tb_estados.EstadoID " +
                                   "AND dbo.tb_estados.EstadoID = dbo.tb_cidades.EstadoID " +
                                   "LEFT JOIN dbo.tb_cidades AS cidades_entrega ON dbo.tb_cadastro_fiscal.cidade_entrega = cidades_entrega.CidadeID " +
                                   "LEFT JOIN dbo.tb_estados AS estados_entrega ON dbo.tb_cadastro_fiscal.uf_entrega = estados_entrega.EstadoID " +
                                   "AND estados_entrega.EstadoID = cidades_entrega.EstadoID " +
                                   "LEFT JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo " +
                                   "LEFT JOIN dbo.tb_mensagens ON dbo.tb_cadastro_fiscal.codigo_mensagem = dbo.tb_mensagens.codigo " +
                                   "WHERE ( dbo.tb_tipoisencao.codigo_sistema = 3 OR " +
                                   "dbo.tb_tipoisencao.codigo_sistema IS NULL ) " +
                                   "AND dbo.tb_cadastro_fiscal.cadastro >= " +
                                   "isnull( " +
                                   "@Codigo_Inicial, " +
                                   "dbo.tb_cadastro_fiscal.cadastro " +
                                   ") " +
                                   "AND dbo.tb_cadastro_fiscal.cadastro <= " +
                                   "isnull( " +
                                   "@Codigo_Final, " +
                                   "dbo.tb_cadastro_fiscal.cadastro " +
                                   ")"

        Else
            ' The inner join drops records with no CNAE row, and a record with several CNAE rows
            ' would appear once per row. The CNAE filter appended later narrows this to the rows
            ' for the selected code. For example, a record holding CNAE rows A and B yields one
            ' line when A is chosen.
            WkSql = "SELECT dbo.tb_cadastro_fiscal.cadastro, dbo.tb_cadastro_fiscal.contribuinte, " +
                                   "dbo.tb_contribuinte.nome AS NomeContribuinte, dbo.tb_contribuinte.cpf AS CPFContribuinte, " +
                                   "dbo.tb_contribuinte.rg AS RGContribuinte, dbo.tb_contribuinte.cnpj AS CNPJContribuinte, " +
                                   "dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_cadastro_fiscal.nomefantasia, " +
                                   "dbo.tb_cadastro_fiscal.pessoa, dbo.tb_cadastro_fiscal.data_abertura, " +
                                   "dbo.tb_cadastro_fiscal.cpfcnpj, dbo.tb_cadastro_fiscal.rg, " +
                                   "dbo.tb_cadastro_fiscal.inscr_estadual, dbo.tb_cadastro_fiscal.logradouro, " +
                                   "dbo.tb_logradouro.nome AS LogradouroDesc, dbo.tb_cadastro_fiscal.numero, " +
                                   "dbo.tb_cadastro_fiscal.bairro, dbo.tb_cadastro_fiscal.complemento, " +
                                   "dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla, " +
                                   "dbo.tb_cadastro_fiscal.cep, dbo.tb_cadastro_fiscal.tel_residencial, " +
                                   "dbo.tb_cadastro_fiscal.tel_comercial, dbo.tb_cadastro_fiscal.celular, " +
                                   "dbo.tb_cadastro_fiscal.inscr_municipal, dbo.tb_cadastro_fiscal.atividade_principal, " +
                                   "dbo.tb_cadastro_fiscal.data_cancelamento, dbo.tb_cadastro_fiscal.qtd_funcionario, " +
                                   "dbo.tb_cadastro_fiscal.area_predio, " +
                                   "dbo.tb_cadastro_fiscal.codigo_isencao, dbo.tb_tipoisencao.descricao AS TipoIsencaoDesc, " +
                                   "dbo.tb_cadastro_fiscal.codigo_mensagem, dbo.tb_mensagens.descricao AS MensagemDesc, " +
                                   "dbo.tb_cadastro_fiscal.endereco_entrega, " +
                                   "dbo.tb_cadastro_fiscal.numero_entrega, dbo.tb_cadastro_fiscal.bairro_entrega, " +
                                   "dbo.tb_cadastro_fiscal.complemento_entrega, cidades_entrega.CidNome AS CidNomeEntrega, " +
                                   "estados_entrega.EstadoSigla AS EstadoSiglaEntrega, " +
                                   "dbo.tb_cadastro_fiscal.cep_entrega, dbo.tb_cadastro_fiscal.codigo_escritorio, " +
                                   "dbo.tb_cadastro_fiscal.codigo_cnae_principal, " +
                                   "dbo.tb_cadastro_fiscal.codigo_cnae_secundario, " +
                                   "dbo.tb_cadastro_fiscal.regime, " +
                                   "dbo.tb_cadastro_fiscal.notaeletronica " +
                                   "FROM dbo.tb_cadastro_fiscal " +
                                   "LEFT JOIN dbo.tb_tipoisencao ON dbo.tb_cadastro_fiscal.codigo_isencao = dbo.tb_tipoisencao.codigo " +
                                   "LEFT JOIN dbo.tb_logradouro ON dbo.tb_cadastro_fiscal.logradouro = dbo.tb_logradouro.codigo " +
                                   "LEFT JOIN dbo.tb_cidades ON dbo.tb_cadastro_fiscal.cidade = dbo.tb_cidades.CidadeID " +
                                   "LEFT JOIN dbo.tb_estados ON dbo.tb_cadastro_fiscal.uf = dbo.tb_estados.EstadoID " +
                                   "AND dbo.tb_estados.EstadoID = dbo.tb_cidades.EstadoID " +
                                   "LEFT JOIN dbo.tb_cidades AS cidades_entrega ON dbo.tb_cadastro_fiscal.cidade_entrega = cidades_entrega.CidadeID " +
                                   "LEFT JOIN dbo.tb_estados AS estados_entrega ON dbo.tb_cadastro_fiscal.uf_entrega = estados_entrega.EstadoID " +
                                   "AND estados_entrega.EstadoID = cidades_entrega.EstadoID " +
                                   "LEFT JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo " +
                                   "LEFT JOIN dbo.tb_mensagens ON dbo.tb_cadastro_fiscal.codigo_mensagem = dbo.tb_mensagens.codigo " +
                                   "inner join tb_cadastro_fiscal_cnae on tb_cadastro_fiscal.cadastro = tb_cadastro_fiscal_cnae.cadastro " +
                                   "WHERE ( dbo.tb_tipoisencao.codigo_sistema = 3 OR " +
                                   "dbo.tb_tipoisencao.codigo_sistema IS NULL ) " +
                                   "AND dbo.tb_cadastro_fiscal.cadastro >= " +
                                   "isnull( " +
                                   "@Codigo_Inicial, " +
                                   "dbo.tb_cadastro_fiscal.cadastro " +
                                   ") " +
                                   "AND dbo.tb_cadastro_fiscal.cadastro <= " +
                                   "isnull( " +
                                   "@Codigo_Final, " +
                                   "dbo.tb_cadastro_fiscal.cadastro " +
                                   ")"
        End If

        ' Detailed, summary or the third template when neither of those radio buttons is checked.
        ' All three are loaded from the same folder, and each must contain a data band named
        ' DataBand1 whose data source is an SQL source.
        If RaDet.Checked = True Then
            report.Load(wk_caminho_rel & "\rel_cadastro_fiscal.mrt")
        ElseIf RaResumida.Checked = True Then
            report.Load(wk_caminho_rel & "\rel_cadastro_fiscal_resumido.mrt")
        Else
            report.Load(wk_caminho_rel & "\rel_cadastro_fiscal_vistoria.mrt")
        End If

        ' The SQL source cast here is where the query built above is written just before
        ' compiling, replacing whatever query the template carries.
        Dim dados As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")

        Dim dados1 As Stimulsoft.Report.Dictionary.StiSqlSource = dados.DataSource

        ' The template's own connections are removed and replaced by one named "fonte_dados" using
        ' rel_caminho as its connection string. The template's SQL source must use that same name
        ' to find a connection.
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        ' Shows the user as code and name joined by a hyphen, e.g. code 7 and name X give "7-X".
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' Report variable passed as text: "1" when sorting by name, otherwise "0". The SQL ORDER
        ' BY appended later uses the same radio button.
        If RaNome.Checked Then
            report("ordenacao") = "1"
        Else
            report("ordenacao") = "0"
        End If

        ' Only the active option gives 1. Inactive and any other option both give 0; the SQL
        ' clauses below are what actually separate inactive records from all records.
        If RaAtivos.Checked = True Then
            report("situacao") = 1
        Else
            report("situacao") = 0
        End If

        If CmbRegime.Text = "" Then
            report("wregime") = ""
        Else
            report("wregime") = CmbRegime.Text
        End If

        ' The exercise year is set only for the detailed template; the other templates do not
        ' receive it here.
        If RaDet.Checked = True Then
            report("wkexercicio") = WkExercicio
        End If

        ' The range variables are set only when both codes are filled, which the validation above
        ' guarantees whenever either one is. Otherwise the band's filter is switched off, so the
        ' template's own filtering on these variables does not apply.
        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then

            report("Codigo_Inicial") = TxtCodigoIni.Text
            report("Codigo_Final") = TxtCodigoFin.Text

        Else

            Dim databand As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
            databand.FilterOn = False

        End If

        ' Compares the joined city with the company's city: equal for the current city, different
        ' for other cities, no clause when neither is checked. A record with no matching city has
        ' a NULL CidadeID, which fails both comparisons and so is left out in either case.
        If cmbAtual.Checked = True Then
            WkSql += " and dbo.tb_cidades.CidadeID = " & WkCidade_Empresa
        ElseIf cmbOutras.Checked = True Then
            WkSql += " and dbo.tb_cidades.CidadeID <> " & WkCidade_Empresa
        End If

        ' Active means no cancellation date and inactive means one is set. With neither checked,
        ' both active and cancelled records are listed.
        If RaAtivos.Checked Then
            WkSql += " and dbo.tb_cadastro_fiscal.data_cancelamento is null"
        End If

        If RaInativo.Checked Then
            WkSql += " and not dbo.tb_cadastro_fiscal.data_cancelamento is null"
        End If

        ' Single quotes in the text are doubled so the value stays one SQL string literal, e.g.
        ' D'X becomes 'D''X'. The same is done for street and neighbourhood below.
        If CmbRegime.Text <> "" Then
            WkSql += " and dbo.tb_cadastro_fiscal.regime = '" & Replace(CmbRegime.Text, "'", "''") & "'"
        End If

        ' Only the value 'S' counts as opting in. The not-opting clause uses <>, which also leaves
        ' out rows whose optante_simples is NULL.
        If RaSimplesOptante.Checked Then
            WkSql += " and (dbo.tb_cadastro_fiscal.optante_simples='S')"
        End If

        If RaSimplesNaoOptante.Checked Then
            WkSql += " and (dbo.tb_cadastro_fiscal.optante_simples<>'S')"
        End If

        ' Only the exact value 'Sim' is filtered for; no other option adds a clause.
        If RaNotaSim.Checked Then
            WkSql += " and dbo.tb_cadastro_fiscal.notaeletronica = 'Sim'"
        End If

        ' The street is matched by its displayed name rather than its code. This works because the
        ' combo text is the tb_logradouro.nome loaded in AlimentaLogradouro.
        If CmbLogradouro.Text <> "" Then
            WkSql += " and dbo.tb_logradouro.nome = '" & Replace(CmbLogradouro.Text, "'", "''") & "'"
        End If

        If CmbBairro.Text <> "" Then
            WkSql += " and dbo.tb_cadastro_fiscal.BAIRRO = '" & Replace(CmbBairro.Text, "'", "''") & "'"
        End If

        ' The type code is appended unquoted, so the combo's bound codigo value is written into
        ' the SQL as a number.
        If CmbTipoCadastro.Text <> "" Then
            WkSql += " and dbo.tb_cadastro_fiscal.cod_tipocadastro = " & CmbTipoCadastro.SelectedValue
        End If

        ' Refers to the tb_cadastro_fiscal_cnae table that is present only in the second base
        ' SELECT, which was chosen because this same combo had text.
        If CmbCnae.Text <> "" Then
            WkSql += " and dbo.tb_cadastro_fiscal_cnae.cnae = '" & CmbCnae.SelectedValue & "'"
        End If

        ' Val reads the digits typed and CLng makes them an integer year. For example, "2015" with
        ' "up to" checked gives year(data_abertura) <= 2015, and otherwise gives = 2015. A record
        ' with a NULL opening date fails both.
        If TxtAbertura.Text <> "" Then
            If RaAberturaAte.Checked = True Then
                WkSql += " and year(dbo.tb_cadastro_fiscal.data_abertura) <= " & CLng(Val(TxtAbertura.Text))
            Else
                WkSql += " and year(dbo.tb_cadastro_fiscal.data_abertura) = " & CLng(Val(TxtAbertura.Text))
            End If
        End If

        ' ORDER BY must be the last clause appended. With a street chosen, records are ordered by
        ' house number whatever sort option is checked; otherwise they are ordered by company name
        ' or by code.
        If CmbLogradouro.Text = "" Then
            If RaNome.Checked = True Then
                WkSql += " order by dbo.tb_cadastro_fiscal.razaosocial"
            Else
                WkSql += " order by dbo.tb_cadastro_fiscal.cadastro"
            End If
        Else
            WkSql += " order by dbo.tb_cadastro_fiscal.numero"
        End If

        dados1.SqlCommand = WkSql

        ' The report is compiled after the SQL and variables are in place, so the preview runs the
        ' query built here.
        report.Compile()

        report.Show()

    End Sub

    ''' <summary>
    ''' The key code goes to ValidaTextBox.SoNumeros, and a result of 0 marks the key as handled, so
    ''' the character never reaches the box. The same check is used for the final code and for the
    ''' opening year.
    ''' </summary>
    Private Sub TxtCodigoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoIni.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)

        Tecla = ValidaTextBox.SoNumeros(Tecla)

        'permitindo apenas os numeros
        If Tecla = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub TxtCodigoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoFin.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)

        Tecla = ValidaTextBox.SoNumeros(Tecla)

        'permitindo apenas os numeros
        If Tecla = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Delete clears the selection so the combo text is blank, and the button handler then skips
    ''' the regime filter and sends an empty wregime.
    ''' </summary>
    Private Sub CmbRegime_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbRegime.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbRegime.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Fills the CNAE combo with non-empty codes sorted by description, showing the description and
    ''' keeping the code as value. Any exception is swallowed, so a failed query leaves the combo
    ''' unbound without stopping the form from loading.
    ''' </summary>
    Sub AlimentaCnae()

        Try

            Dim da As New SqlDataAdapter("select codigo,descricao from tb_cnae_fiscal where codigo <> '' order by descricao", conn)

            Dim ds As New DataSet

            da.Fill(ds)

            CmbCnae.DataSource = ds.Tables(0).DefaultView
            CmbCnae.DisplayMember = "descricao"
            CmbCnae.ValueMember = "codigo"

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lists only streets with no dt_exclusao, sorted by name. The name is shown as descr, and that
    ''' text is what the street filter later compares.
    ''' </summary>
    Sub AlimentaLogradouro()

        Try

            Dim da As New SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)

            Dim ds As New DataSet

            da.Fill(ds)

            CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            CmbLogradouro.DisplayMember = "descr"
            CmbLogradouro.ValueMember = "codigo"

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds the neighbourhood list from the distinct values already stored in the fiscal records.
    ''' Display and value are the same text, and that text is what the neighbourhood filter
    ''' compares.
    ''' </summary>
    Sub AlimentaBairro()

        Try

            Dim da As New SqlDataAdapter("select distinct bairro as descr from tb_cadastro_fiscal order by bairro", conn)

            Dim ds As New DataSet

            da.Fill(ds)

            CmbBairro.DataSource = ds.Tables(0).DefaultView
            CmbBairro.DisplayMember = "descr"
            CmbBairro.ValueMember = "descr"

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The four loaders run before the SelectedValue assignments below, so each combo already has
    ''' its data source when it is set to -1.
    ''' </summary>
    Private Sub FrmRelCadastroFiscal_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        AlimentaLogradouro()
        AlimentaBairro()
        AlimentaTipoCadastro()
        AlimentaCnae()

        CmbBairro.SelectedValue = -1

        CmbLogradouro.SelectedValue = -1

        CmbTipoCadastro.SelectedValue = -1

        CmbCnae.SelectedValue = -1

    End Sub

    ''' <summary>
    ''' Delete clears the street so no street filter is added and the sort falls back to the name or
    ''' code option.
    ''' </summary>
    Private Sub CmbLogradouro_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbLogradouro.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbLogradouro.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Fills the record-type combo sorted by description with codigo as the value, which the type
    ''' filter later writes into the SQL.
    ''' </summary>
    Sub AlimentaTipoCadastro()

        Try

            Dim da As New SqlDataAdapter("select codigo,descricao from tb_fiscal_tipocadastro order by descricao", conn)

            Dim ds As New DataSet

            da.Fill(ds)

            CmbTipoCadastro.DataSource = ds.Tables(0).DefaultView
            CmbTipoCadastro.DisplayMember = "descricao"
            CmbTipoCadastro.ValueMember = "codigo"

        Catch ex As Exception

        End Try

    End Sub

    Private Sub CmbLogradouro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLogradouro.SelectedIndexChanged

    End Sub

    Private Sub CmbBairro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbBairro.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Delete clears the neighbourhood so no neighbourhood clause is appended.
    ''' </summary>
    Private Sub CmbBairro_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbBairro.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbBairro.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbRegime_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbRegime.SelectedIndexChanged

    End Sub

    Private Sub CmbTipoCadastro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoCadastro.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Delete clears the record type so its SelectedValue is not added to the query.
    ''' </summary>
    Private Sub CmbTipoCadastro_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbTipoCadastro.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbTipoCadastro.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCnae_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCnae.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Delete clears the CNAE, which also switches the button handler back to the base SELECT
    ''' without the CNAE join.
    ''' </summary>
    Private Sub CmbCnae_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCnae.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCnae.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtAbertura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAbertura.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)

        Tecla = ValidaTextBox.SoNumeros(Tecla)

        'permitindo apenas os numeros
        If Tecla = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

End Class
