''' <summary>
''' Builds and shows a report of water connection rows whose debito_automatico column is 'Sim'. A
''' button click loads a Stimulsoft template from the CadSis report folder and points its data
''' connection at CadSis.rel_caminho. It then replaces the SQL of DataBand1's source with a query
''' assembled here. The base query and the appended filter and ORDER BY text must be joined in that
''' order, because the filter begins with AND and so continues the base query's WHERE clause.
''' </summary>
Public Class FrmAguaRelDebitoAuto

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim report As New Stimulsoft.Report.StiReport()

        Dim wherestring As String = ""
        Dim sql As String = ""

        ' Each connection row is left-joined to its contributor, street, city, state, sector,
        ' billing and exemption rows; cpf_cnpj takes cnpj unless it is an empty string, and then
        ' cpf. OUTER APPLY with TOP 1 picks one tb_cadbanc row per bank, so several rows for a
        ' bank cannot repeat a connection. isnull(...,0) turns null codes into 0 before matching.
        ' The WHERE test on tb_tipoisencao.codigo_sistema drops rows with no matching exemption,
        ' since a null there fails the comparison.
        sql = "SELECT distinct dbo.tb_cadlig_agua.cadastro, dbo.tb_contribuinte.nome, ( CASE dbo.tb_contribuinte.cnpj WHEN '' THEN dbo.tb_contribuinte.cpf ELSE dbo.tb_contribuinte.cnpj " + _
                     "END ) AS cpf_cnpj, dbo.tb_cadlig_agua.compromissario, dbo.tb_cadlig_agua.data_cadastro, dbo.tb_logradouro.nome AS logradouro, dbo.tb_cadlig_agua.numero, " + _
                     "dbo.tb_cadlig_agua.bairro, dbo.tb_cadlig_agua.complemento, dbo.tb_cadlig_agua.cep, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla, dbo.tb_cadlig_agua.endereco_entrega, " + _
                     "dbo.tb_cadlig_agua.numero_entrega, dbo.tb_cadlig_agua.bairro_entrega, dbo.tb_cadlig_agua.complemento_entrega, dbo.tb_cadlig_agua.cep_entrega, " + _
                     "cidades_comp.CidNome AS cidade_entrega, estados_comp.EstadoSigla AS uf_entrega, dbo.tb_cadlig_agua.cod_setor, dbo.tb_setor_agua.descricao AS setor_desc, " + _
                     "dbo.tb_cadlig_agua.rota, dbo.tb_cadlig_agua.sequencia, dbo.tb_cadlig_agua.numero_hidrometro, dbo.tb_cadlig_agua.categoria, dbo.tb_cadlig_agua.esgoto, " + _
                     "dbo.tb_cadlig_agua.situacao, dbo.tb_cadlig_agua.quadra, dbo.tb_cadlig_agua.lote, dbo.tb_cadlig_agua.data_instalacao_hidrometro, dbo.tb_cadlig_agua.banco, " + _
                     "wbanco.descricao AS banco_desc, wbanco.agencia, dbo.tb_cadlig_agua.numero_conta, dbo.tb_cadlig_agua.agencia_debito, dbo.tb_cadlig_agua.debito_automatico, " + _
                     "dbo.tb_cadlig_agua.vencimento_opc, dbo.tb_cadlig_agua.codigo_isencao, dbo.tb_tipoisencao.descricao AS isencao_desc, dbo.tb_cadlig_agua.razao, " + _
                     "dbo.tb_cadlig_agua.codigo_cobranca, dbo.tb_cobranca_agua.descricao AS cobranca_desc, dbo.tb_cadlig_agua.sequencia_entrega, dbo.tb_cadlig_agua.observacoes " + _
                     "FROM dbo.tb_cadlig_agua " + _
                     "LEFT JOIN dbo.tb_contribuinte ON dbo.tb_cadlig_agua.contribuinte = dbo.tb_contribuinte.codigo " + _
                     "LEFT JOIN dbo.tb_logradouro ON dbo.tb_cadlig_agua.cod_logradouro = dbo.tb_logradouro.codigo " + _
                     "LEFT JOIN dbo.tb_cidades ON dbo.tb_cadlig_agua.cidade = dbo.tb_cidades.CidadeID AND dbo.tb_cadlig_agua.uf = dbo.tb_cidades.EstadoID " + _
                     "LEFT JOIN dbo.tb_estados ON dbo.tb_cidades.EstadoID = dbo.tb_estados.EstadoID " + _
                     "LEFT JOIN dbo.tb_cidades AS cidades_comp ON dbo.tb_cadlig_agua.cidade_entrega = cidades_comp.CidadeID " + _
                     "LEFT JOIN dbo.tb_estados AS estados_comp ON dbo.tb_cadlig_agua.uf_entrega = estados_comp.EstadoID AND cidades_comp.EstadoID = estados_comp.EstadoID " + _
                     "OUTER APPLY (SELECT TOP 1 * from tb_cadbanc WHERE tb_cadbanc.banco = dbo.tb_cadlig_agua.banco) as wbanco " + _
                     "LEFT JOIN dbo.tb_cobranca_agua ON isnull(dbo.tb_cadlig_agua.codigo_cobranca,0) = dbo.tb_cobranca_agua.codigo " + _
                     "LEFT JOIN dbo.tb_tipoisencao ON isnull(dbo.tb_cadlig_agua.codigo_isencao,0) = dbo.tb_tipoisencao.codigo " + _
                     "LEFT JOIN dbo.tb_setor_agua ON dbo.tb_cadlig_agua.cod_setor = dbo.tb_setor_agua.codigo " + _
                     "WHERE (dbo.tb_tipoisencao.codigo_sistema = 1)"

        report.Load(CadSis.wk_caminho_rel + "\rel_ligacoes_agua_debitoautomatico.mrt")
        ' Removes connections saved in the template so only the one added next is used; the
        ' template's SQL sources reach it through the name fonte_dados.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        ' The usuario variable gets the user code and name joined by a dash, e.g. code 7 and user
        ' X give "7-X".
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        ' The template must have a band named DataBand1 whose source is a StiSqlSource; otherwise
        ' the casts or the DataSource access below throw.
        Dim db As Stimulsoft.Report.Components.StiDataBand = DirectCast(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim sqlsource As Stimulsoft.Report.Dictionary.StiSqlSource = DirectCast(db.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

        ' Begins with AND so it extends the base query's WHERE clause.
        wherestring = wherestring & " AND tb_cadlig_agua.debito_automatico = 'Sim'"

        ' With neither radio button checked, no ORDER BY is added and row order is left to the
        ' server; both sort columns are in the DISTINCT select list.
        If RaCadastro.Checked Then
            wherestring = wherestring & " ORDER BY tb_cadlig_agua.cadastro"
        ElseIf RaNome.Checked Then
            wherestring = wherestring & " ORDER BY tb_contribuinte.nome"
        End If

        ' Overwrites the SQL stored in the template for this source.
        sqlsource.SqlCommand = sql & wherestring

        ' Compiling after these changes builds the report with the new connection, variable and
        ' query; Show then renders it in the viewer.
        report.Compile()
        report.Show()

    End Sub
End Class
