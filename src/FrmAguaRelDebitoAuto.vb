''' <summary>
''' Prints the automatic-debit water connections report by building its SQL here and handing it to a
''' Stimulsoft template, so the form holds no data of its own.
''' </summary>
Public Class FrmAguaRelDebitoAuto
    ''' <summary>
    ''' Clicking the button loads the template, points its database at the configured connection,
    ''' swaps the data band's SQL for the query built here, then compiles and previews it.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        'declarações
        Dim report As New Stimulsoft.Report.StiReport
        ' The base query ends in a WHERE clause, so later filters must start with AND and the
        ' ORDER BY must come last. An empty cnpj falls back to cpf, but a NULL cnpj does not equal
        ' '' and yields NULL. Rows whose exemption type lacks codigo_sistema = 1 are dropped by
        ' that WHERE clause. The bank lookup takes one tb_cadbanc row matching each connection's
        ' banco, so banco_desc and agencia come from that row.
        Dim wsql As String = ""

        'variaveis
        wsql = "" &
        "SELECT distinct " &
        "dbo.tb_cadlig_agua.cadastro, " &
        "dbo.tb_contribuinte.nome, " &
        "( CASE dbo.tb_contribuinte.cnpj WHEN '' THEN dbo.tb_contribuinte.cpf " &
           "ELSE dbo.tb_contribuinte.cnpj " &
        "END ) AS cpf_cnpj, " &
        "dbo.tb_cadlig_agua.compromissario, " &
        "dbo.tb_cadlig_agua.data_cadastro, " &
        "dbo.tb_logradouro.nome AS logradouro, " &
        "dbo.tb_cadlig_agua.numero, " &
        "dbo.tb_cadlig_agua.bairro, " &
        "dbo.tb_cadlig_agua.complemento, " &
        "dbo.tb_cadlig_agua.cep, " &
        "dbo.tb_cidades.CidNome, " &
        "dbo.tb_estados.EstadoSigla, " &
        "dbo.tb_cadlig_agua.endereco_entrega, " &
        "dbo.tb_cadlig_agua.numero_entrega, " &
        "dbo.tb_cadlig_agua.bairro_entrega, " &
        "dbo.tb_cadlig_agua.complemento_entrega, " &
        "dbo.tb_cadlig_agua.cep_entrega, " &
        "cidades_comp.CidNome AS cidade_entrega, " &
        "estados_comp.EstadoSigla AS uf_entrega, " &
        "dbo.tb_cadlig_agua.cod_setor, " &
        "dbo.tb_setor_agua.descricao AS setor_desc, " &
        "dbo.tb_cadlig_agua.rota, " &
        "dbo.tb_cadlig_agua.sequencia, " &
        "dbo.tb_cadlig_agua.numero_hidrometro, " &
        "dbo.tb_cadlig_agua.categoria, " &
        "dbo.tb_cadlig_agua.esgoto, " &
        "dbo.tb_cadlig_agua.situacao, " &
        "dbo.tb_cadlig_agua.quadra, " &
        "dbo.tb_cadlig_agua.lote, " &
        "dbo.tb_cadlig_agua.data_instalacao_hidrometro, " &
        "dbo.tb_cadlig_agua.banco, " &
        "wbanco.descricao AS banco_desc, " &
        "wbanco.agencia, " &
        "dbo.tb_cadlig_agua.numero_conta, " &
        "dbo.tb_cadlig_agua.agencia_debito, " &
        "dbo.tb_cadlig_agua.debito_automatico, " &
        "dbo.tb_cadlig_agua.vencimento_opc, " &
        "dbo.tb_cadlig_agua.codigo_isencao, " &
        "dbo.tb_tipoisencao.descricao AS isencao_desc, " &
        "dbo.tb_cadlig_agua.razao, " &
        "dbo.tb_cadlig_agua.codigo_cobranca, " &
        "dbo.tb_cobranca_agua.descricao AS cobranca_desc, " &
        "dbo.tb_cadlig_agua.sequencia_entrega, " &
        "dbo.tb_cadlig_agua.observacoes " &
        "FROM " &
        "dbo.tb_cadlig_agua " &
        "LEFT JOIN dbo.tb_contribuinte ON " &
        "dbo.tb_cadlig_agua.contribuinte = dbo.tb_contribuinte.codigo " &
        "LEFT JOIN dbo.tb_logradouro ON " &
        "dbo.tb_cadlig_agua.cod_logradouro = dbo.tb_logradouro.codigo " &
        "LEFT JOIN dbo.tb_cidades ON " &
        "dbo.tb_cadlig_agua.cidade = dbo.tb_cidades.CidadeID AND " &
        "dbo.tb_cadlig_agua.uf = dbo.tb_cidades.EstadoID " &
        "LEFT JOIN dbo.tb_estados ON " &
        "dbo.tb_cidades.EstadoID = dbo.tb_estados.EstadoID " &
        "LEFT JOIN dbo.tb_cidades AS cidades_comp ON " &
        "dbo.tb_cadlig_agua.cidade_entrega = cidades_comp.CidadeID " &
        "LEFT JOIN dbo.tb_estados AS estados_comp ON " &
        "dbo.tb_cadlig_agua.uf_entrega = estados_comp.EstadoID AND " &
        "cidades_comp.EstadoID = estados_comp.EstadoID " &
        "OUTER APPLY (SELECT TOP 1 * from tb_cadbanc " &
        "WHERE tb_cadbanc.banco = dbo.tb_cadlig_agua.banco) as wbanco " &
        "LEFT JOIN dbo.tb_cobranca_agua ON " &
        "isnull(dbo.tb_cadlig_agua.codigo_cobranca,0) = dbo.tb_cobranca_agua.codigo " &
        "LEFT JOIN dbo.tb_tipoisencao ON " &
        "isnull(dbo.tb_cadlig_agua.codigo_isencao,0) = dbo.tb_tipoisencao.codigo " &
        "LEFT JOIN dbo.tb_setor_agua ON " &
        "dbo.tb_cadlig_agua.cod_setor = dbo.tb_setor_agua.codigo " &
        "WHERE " &
        "(dbo.tb_tipoisencao.codigo_sistema = 1)"

        ' The template path is built from CadSis.wk_caminho_rel plus a backslash, so that setting
        ' must be a folder without a trailing separator.
        report.Load(CadSis.wk_caminho_rel & "\" & "rel_ligacoes_agua_debitoautomatico.mrt")
        ' Any database saved inside the template is removed, so the report only uses the
        ' connection string from CadSis.rel_caminho.
        report.Dictionary.Databases.Clear()
        ' The name "fonte_dados" must match the connection name the template's SQL source refers
        ' to, or the band finds no database.
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        ' The report shows the user as code and name joined by a hyphen, e.g. code 7 and user
        ' ADMIN give "7-ADMIN".
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        ' The template must contain a data band named DataBand1 whose source is a SQL source;
        ' otherwise the cast or the DataSource access fails.
        Dim band1 As Stimulsoft.Report.Components.StiDataBand = CType(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim sqlSource1 As Stimulsoft.Report.Dictionary.StiSqlSource = CType(band1.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

        ' This filter keeps only connections flagged 'Sim' for automatic debit, and it is appended
        ' before any ORDER BY.
        wsql = wsql & " AND tb_cadlig_agua.debito_automatico = 'Sim'"

        ' The two radio buttons share one group box and Cadastro starts checked, so one ORDER BY
        ' is normally added.
        If RaCadastro.Checked = True Then
            wsql = wsql & " ORDER BY tb_cadlig_agua.cadastro"
        ElseIf RaNome.Checked = True Then
            wsql = wsql & " ORDER BY tb_contribuinte.nome"
        End If

        ' The SQL is replaced before Compile, so the compiled report fetches rows with this query
        ' when it renders.
        sqlSource1.SqlCommand = wsql
        report.Compile()
        report.Show()
    End Sub
End Class
