' Builds and shows the property-register report. A button handler checks the year and code-range
' filters, assembles a SELECT over tb_cadastro_iptu and its lookup tables, and appends WHERE
' conditions from the filter controls, then GROUP BY and ORDER BY. It passes that SQL to a
' Stimulsoft template picked by the layout option. The load routine fills the contributor, street,
' neighbourhood, block and property-type combo boxes from the shared connection conn;
' neighbourhood and block are limited to the year in TxtExercicio, so the year must be set first.
' Code text boxes and their combo boxes keep each other in step through change, key and focus
' handlers.
Imports System.Data.SqlClient

Public Class FrmRelCadastroImobiliario
    ''' <summary>
    ''' Builds and shows the report. The year and code-range checks work together: with no year,
    ''' both codes are required; once either code is typed, both are required and the start may not
    ''' exceed the end. With a year and both codes blank, no range is applied.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' This branch applies only when no year is given, so the report is never run over every
        ' year without a code range.
        If TxtExercicio.Text = "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Cadastro Inicial e Final Obrigatório!")
                Exit Sub
            End If
        End If
        ' Typing only one end of the range is rejected, because each end adds its own bound
        ' further down.
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!", MsgBoxStyle.Critical)
                Exit Sub
            Else
                ' The comparison is numeric, so "9" against "10" passes as 9 < 10, although a text
                ' comparison would put "9" after "10".
                If CDbl(TxtCodigoIni.Text) > CDbl(TxtCodigoFin.Text) Then
                    MsgBox("Código Inicial deve ser menor que o Código Final!")
                    Exit Sub
                End If
            End If
        End If

        ' SQL gathers the SELECT text, then each filter, then GROUP BY and ORDER BY, in that
        ' order; the clauses are only valid in this sequence.
        Dim SQL As String = ""
        Dim report As New Stimulsoft.Report.StiReport

        ' The complete layout adds the point and sub-point columns through
        ' tb_cadastro_iptu_pontos. A record with several point rows therefore returns one row per
        ' point instead of one row per record.
        If RaCompleto.Checked = True Then
            ' The base condition cadastro > 0 leaves a WHERE already in place, so every later
            ' filter can start with " and".
            SQL = "SELECT dbo.tb_cadastro_iptu.exercicio,dbo.tb_cadastro_iptu.cadastro,dbo.tb_cadastro_iptu.inscricao,dbo.tb_cadastro_iptu.unidade,dbo.tb_cadastro_iptu.codigo_tipoimovel," &
                  "dbo.tb_tipoimovel_iptu.descricao AS descricao_tipoimovel,dbo.tb_cadastro_iptu.registro_cartorio,dbo.tb_cadastro_iptu.data_construcao,dbo.tb_cadastro_iptu.contribuinte," &
                  "dbo.tb_contribuinte.nome AS NomeContribuinte,dbo.tb_contribuinte.cpf AS CPFContribuinte,dbo.tb_contribuinte.rg AS RGContribuinte,dbo.tb_contribuinte.cnpj AS CNPJContribuinte," &
                  "dbo.tb_cadastro_iptu.compromissario,dbo.tb_cadastro_iptu.codigo_logradouro,dbo.tb_logradouro.nome AS LogradouroDesc,dbo.tb_cadastro_iptu.numero,dbo.tb_cadastro_iptu.codigo_setor," &
                  "dbo.tb_setor_iptu.descricao AS SetorIPTUDesc,dbo.tb_cadastro_iptu.complemento,dbo.tb_cadastro_iptu.bairro,dbo.tb_cadastro_iptu.loteamento,dbo.tb_cadastro_iptu.quadra," &
                  "dbo.tb_cadastro_iptu.lote_inscricao,dbo.tb_cadastro_iptu.lote_escritura,dbo.tb_cidades.CidNome,dbo.tb_estados.EstadoSigla,dbo.tb_cadastro_iptu.cep,dbo.tb_cadastro_iptu.endereco_entrega," &
                  "dbo.tb_cadastro_iptu.numero_entrega,dbo.tb_cadastro_iptu.bairro_entrega,dbo.tb_cadastro_iptu.complemento_entrega,cidades_entrega.CidNome AS CidNomeEntrega,estados_entrega.EstadoSigla AS EstadoSiglaEntrega," &
                  "dbo.tb_cadastro_iptu.cep_entrega,dbo.tb_cadastro_iptu.telefone_contato,dbo.tb_cadastro_iptu.desconto_valorvenal,dbo.tb_cadastro_iptu.desconto_iptu,dbo.tb_cadastro_iptu.desconto_tsu," &
                  "dbo.tb_cadastro_iptu.codigo_isencao,dbo.tb_tipoisencao.descricao AS descricao_isencao,tb_tipoisencao.observacao,dbo.tb_cadastro_iptu.terreno,dbo.tb_cadastro_iptu.fracao_terreno," &
                  "dbo.tb_cadastro_iptu.edificacao,dbo.tb_cadastro_iptu.edificacao_unidade,dbo.tb_cadastro_iptu.testada_imovel,dbo.tb_cadastro_iptu.testada_taxa,dbo.tb_cadastro_iptu.topografia," &
                  "dbo.tb_cadastro_iptu.pedologia,dbo.tb_cadastro_iptu.frente,dbo.tb_cadastro_iptu.codigo_tipodeconstrucao,tb_tipoconstrucao_iptu.descricao AS TipoConstrucaoIPTUDesc," &
                  "dbo.tb_cadastro_iptu.codigo_estadoconservacao,dbo.tb_estadoconservacao_iptu.descricao AS descricao_estadoconservacao,dbo.tb_cadastro_iptu.valor_venal_predial," &
                  "dbo.tb_cadastro_iptu.valor_venal_territorial,dbo.tb_pontos_iptu.tipo AS tipo_ponto,dbo.tb_pontos_iptu.descricao AS descricao_ponto,dbo.tb_pontos_iptu.calculo AS calculo_ponto," &
                  "dbo.tb_subpontos_iptu.descricao AS descricao_subponto " &
                  "FROM dbo.tb_cadastro_iptu " &
                  "LEFT JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro=dbo.tb_logradouro.codigo " &
                  "LEFT JOIN dbo.tb_estados ON dbo.tb_cadastro_iptu.uf=dbo.tb_estados.EstadoID " &
                  "LEFT JOIN dbo.tb_cidades ON dbo.tb_cadastro_iptu.cidade=dbo.tb_cidades.CidadeID " &
                  "FULL JOIN dbo.tb_setor_iptu ON dbo.tb_cadastro_iptu.exercicio=dbo.tb_setor_iptu.exercicio AND dbo.tb_setor_iptu.codigo=dbo.tb_cadastro_iptu.codigo_setor " &
                  "LEFT JOIN dbo.tb_cidades AS cidades_entrega ON dbo.tb_cadastro_iptu.cidade_entrega=cidades_entrega.CidadeID " &
                  "LEFT JOIN dbo.tb_estados AS estados_entrega ON dbo.tb_cadastro_iptu.uf_entrega=estados_entrega.EstadoID " &
                  "LEFT JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_iptu.contribuinte=dbo.tb_contribuinte.codigo " &
                  "LEFT JOIN dbo.tb_tipoconstrucao_iptu ON dbo.tb_cadastro_iptu.exercicio=dbo.tb_tipoconstrucao_iptu.exercicio AND dbo.tb_tipoconstrucao_iptu.codigo=dbo.tb_cadastro_iptu.codigo_tipodeconstrucao " &
                  "LEFT JOIN dbo.tb_cadastro_iptu_pontos ON dbo.tb_cadastro_iptu.cadastro=dbo.tb_cadastro_iptu_pontos.cadastro AND dbo.tb_cadastro_iptu.exercicio=dbo.tb_cadastro_iptu_pontos.exercicio " &
                  "LEFT JOIN dbo.tb_pontos_iptu ON dbo.tb_cadastro_iptu_pontos.ponto=dbo.tb_pontos_iptu.codigo " &
                  "LEFT JOIN dbo.tb_subpontos_iptu ON dbo.tb_cadastro_iptu_pontos.subponto=dbo.tb_subpontos_iptu.codigo_subponto " &
                  "LEFT JOIN dbo.tb_tipoimovel_iptu ON dbo.tb_cadastro_iptu.codigo_tipoimovel=dbo.tb_tipoimovel_iptu.codigo " &
                  "LEFT JOIN dbo.tb_tipoisencao ON dbo.tb_cadastro_iptu.codigo_isencao=dbo.tb_tipoisencao.codigo AND dbo.tb_tipoisencao.codigo_sistema=2 " &
                  "LEFT JOIN dbo.tb_estadoconservacao_iptu ON dbo.tb_cadastro_iptu.codigo_estadoconservacao=dbo.tb_estadoconservacao_iptu.codigo AND dbo.tb_estadoconservacao_iptu.exercicio=tb_cadastro_iptu.exercicio " &
                  "WHERE tb_cadastro_iptu.cadastro > 0 "

        Else
            ' The same column list and joins without the point tables. It serves every layout
            ' other than complete, including the complete-without-points layout.
            SQL = "SELECT dbo.tb_cadastro_iptu.exercicio,dbo.tb_cadastro_iptu.cadastro,dbo.tb_cadastro_iptu.inscricao,dbo.tb_cadastro_iptu.unidade,dbo.tb_cadastro_iptu.codigo_tipoimovel," &
                  "dbo.tb_tipoimovel_iptu.descricao AS descricao_tipoimovel,dbo.tb_cadastro_iptu.registro_cartorio,dbo.tb_cadastro_iptu.data_construcao,dbo.tb_cadastro_iptu.contribuinte," &
                  "dbo.tb_contribuinte.nome AS NomeContribuinte,dbo.tb_contribuinte.cpf AS CPFContribuinte,dbo.tb_contribuinte.rg AS RGContribuinte,dbo.tb_contribuinte.cnpj AS CNPJContribuinte," &
                  "dbo.tb_cadastro_iptu.compromissario,dbo.tb_cadastro_iptu.codigo_logradouro,dbo.tb_logradouro.nome AS LogradouroDesc,dbo.tb_cadastro_iptu.numero,dbo.tb_cadastro_iptu.codigo_setor," &
                  "dbo.tb_setor_iptu.descricao AS SetorIPTUDesc,dbo.tb_cadastro_iptu.complemento,dbo.tb_cadastro_iptu.bairro,dbo.tb_cadastro_iptu.loteamento,dbo.tb_cadastro_iptu.quadra," &
                  "dbo.tb_cadastro_iptu.lote_inscricao,dbo.tb_cadastro_iptu.lote_escritura,dbo.tb_cidades.CidNome,dbo.tb_estados.EstadoSigla,dbo.tb_cadastro_iptu.cep,dbo.tb_cadastro_iptu.endereco_entrega," &
                  "dbo.tb_cadastro_iptu.numero_entrega,dbo.tb_cadastro_iptu.bairro_entrega,dbo.tb_cadastro_iptu.complemento_entrega,cidades_entrega.CidNome AS CidNomeEntrega,estados_entrega.EstadoSigla AS EstadoSiglaEntrega," &
                  "dbo.tb_cadastro_iptu.cep_entrega,dbo.tb_cadastro_iptu.telefone_contato,dbo.tb_cadastro_iptu.desconto_valorvenal,dbo.tb_cadastro_iptu.desconto_iptu,dbo.tb_cadastro_iptu.desconto_tsu," &
                  "dbo.tb_cadastro_iptu.codigo_isencao,dbo.tb_tipoisencao.descricao AS descricao_isencao,tb_tipoisencao.observacao,dbo.tb_cadastro_iptu.terreno,dbo.tb_cadastro_iptu.fracao_terreno," &
                  "dbo.tb_cadastro_iptu.edificacao,dbo.tb_cadastro_iptu.edificacao_unidade,dbo.tb_cadastro_iptu.testada_imovel,dbo.tb_cadastro_iptu.testada_taxa,dbo.tb_cadastro_iptu.topografia," &
                  "dbo.tb_cadastro_iptu.pedologia,dbo.tb_cadastro_iptu.frente,dbo.tb_cadastro_iptu.codigo_tipodeconstrucao,tb_tipoconstrucao_iptu.descricao AS TipoConstrucaoIPTUDesc," &
                  "dbo.tb_cadastro_iptu.codigo_estadoconservacao,dbo.tb_estadoconservacao_iptu.descricao AS descricao_estadoconservacao,dbo.tb_cadastro_iptu.valor_venal_predial," &
                  "dbo.tb_cadastro_iptu.valor_venal_territorial " &
                  "FROM dbo.tb_cadastro_iptu " &
                  "LEFT JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro=dbo.tb_logradouro.codigo " &
                  "LEFT JOIN dbo.tb_estados ON dbo.tb_cadastro_iptu.uf=dbo.tb_estados.EstadoID " &
                  "LEFT JOIN dbo.tb_cidades ON dbo.tb_cadastro_iptu.cidade=dbo.tb_cidades.CidadeID " &
                  "FULL JOIN dbo.tb_setor_iptu ON dbo.tb_cadastro_iptu.exercicio=dbo.tb_setor_iptu.exercicio AND dbo.tb_setor_iptu.codigo=dbo.tb_cadastro_iptu.codigo_setor " &
                  "LEFT JOIN dbo.tb_cidades AS cidades_entrega ON dbo.tb_cadastro_iptu.cidade_entrega=cidades_entrega.CidadeID " &
                  "LEFT JOIN dbo.tb_estados AS estados_entrega ON dbo.tb_cadastro_iptu.uf_entrega=estados_entrega.EstadoID " &
                  "LEFT JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_iptu.contribuinte=dbo.tb_contribuinte.codigo " &
                  "LEFT JOIN dbo.tb_tipoconstrucao_iptu ON dbo.tb_cadastro_iptu.exercicio=dbo.tb_tipoconstrucao_iptu.exercicio AND dbo.tb_tipoconstrucao_iptu.codigo=dbo.tb_cadastro_iptu.codigo_tipodeconstrucao " &
                  "LEFT JOIN dbo.tb_tipoimovel_iptu ON dbo.tb_cadastro_iptu.codigo_tipoimovel=dbo.tb_tipoimovel_iptu.codigo " &
                  "LEFT JOIN dbo.tb_tipoisencao ON dbo.tb_cadastro_iptu.codigo_isencao=dbo.tb_tipoisencao.codigo AND dbo.tb_tipoisencao.codigo_sistema=2 " &
                  "LEFT JOIN dbo.tb_estadoconservacao_iptu ON dbo.tb_cadastro_iptu.codigo_estadoconservacao=dbo.tb_estadoconservacao_iptu.codigo AND dbo.tb_estadoconservacao_iptu.exercicio=tb_cadastro_iptu.exercicio " &
                  "WHERE tb_cadastro_iptu.cadastro > 0 "

        End If

        ' The year is turned into a number with CLng before it is appended, so only digits reach
        ' the SQL text.
        If TxtExercicio.Text <> "" Then
            SQL = SQL & " and tb_cadastro_iptu.exercicio=" & CLng(TxtExercicio.Text) & ""
        End If
        ' Keeps only records whose registry field is null or empty, treating both as "no
        ' registry".
        If ChInscricao.Checked Then
            SQL = SQL & " and (dbo.tb_cadastro_iptu.registro_cartorio is null or dbo.tb_cadastro_iptu.registro_cartorio='')"
        End If
        ' Inactive records are excluded unless the box is ticked. A null inativo counts as active,
        ' so only records marked something other than 'N' are dropped.
        If ChInativos.Checked = False Then
            SQL = SQL & " and  (dbo.tb_cadastro_iptu.inativo is null or dbo.tb_cadastro_iptu.inativo = 'N')"
        End If
        ' Keeps records whose contributor has neither CPF nor CNPJ. These columns come through a
        ' LEFT JOIN, so a record with no matching contributor row also passes.
        If ChCpfCnpjNulo.Checked Then
            SQL = SQL & " and ((dbo.tb_contribuinte.cpf is null or dbo.tb_contribuinte.cpf='') and (dbo.tb_contribuinte.cnpj is null or dbo.tb_contribuinte.cnpj='') )"
        End If
        ' Territorial means no built area (edificacao = 0) and predial means some built area. With
        ' neither option checked, both kinds are listed.
        If RaTerritorial.Checked = True Then
            SQL = SQL & " and dbo.tb_cadastro_iptu.edificacao = 0"
        End If
        If RaPredial.Checked = True Then
            SQL = SQL & " and dbo.tb_cadastro_iptu.edificacao > 0"
        End If

        ' Both bounds are inclusive: codes 10 and 20 produce cadastro >= 10 and cadastro <= 20,
        ' and both ends are listed.
        If TxtCodigoIni.Text <> "" Then
            SQL = SQL & " and dbo.tb_cadastro_iptu.cadastro >= " & CLng(TxtCodigoIni.Text)
        End If
        If TxtCodigoFin.Text <> "" Then
            SQL = SQL & " and dbo.tb_cadastro_iptu.cadastro <= " & CLng(TxtCodigoFin.Text)
        End If
        ' The contributor filter reads the text box. The combo handlers copy the chosen
        ' contributor's code into it, so picking a name from the list also filters.
        If TxtContribuinte.Text <> "" Then
            SQL = SQL & " and dbo.tb_cadastro_iptu.contribuinte = " & CLng(TxtContribuinte.Text)
        End If

        ' The street filter also reads the code text box, which CmbLogradouro_SelectedIndexChanged
        ' fills from the combo.
        If TxtCod_Logradouro.Text <> "" Then
            SQL = SQL & " and tb_cadastro_iptu.codigo_logradouro = " & CLng(TxtCod_Logradouro.Text)
        End If
        ' Neighbourhood and block are compared as strings. Each single quote is doubled so that a
        ' value containing an apostrophe stays inside the SQL literal.
        If CmbBairro.Text <> "" Then
            SQL = SQL & " and tb_cadastro_iptu.bairro = '" & CmbBairro.Text.Replace("'", "''") & "'"
        End If
        If CmbQuadra.Text <> "" Then
            SQL = SQL & " and tb_cadastro_iptu.quadra = '" & CmbQuadra.Text.Replace("'", "''") & "'"
        End If

        ' The emptiness test uses the displayed text, but the bound codigo from SelectedValue is
        ' what goes into the SQL.
        If CmbCodigo_TipoImovel.Text <> "" Then
            SQL = SQL & " and tb_cadastro_iptu.codigo_tipoimovel = " & CmbCodigo_TipoImovel.SelectedValue
        End If

        If ChNaoIsentos.Checked Then
            SQL = SQL & " and (tb_tipoisencao.observacao <> '0 - Todos' or tb_tipoisencao.observacao is null)"
        End If

        ' The GROUP BY lists every non-aggregated column of the shared SELECT and collapses
        ' duplicate rows produced by the joins. Any column added to either SELECT must also be
        ' added here, or SQL Server rejects the query.
        SQL = SQL & " GROUP BY dbo.tb_cadastro_iptu.exercicio, dbo.tb_cadastro_iptu.cadastro, dbo.tb_cadastro_iptu.inscricao, dbo.tb_cadastro_iptu.unidade, dbo.tb_cadastro_iptu.codigo_tipoimovel, dbo.tb_cadastro_iptu.registro_cartorio, dbo.tb_cadastro_iptu.data_construcao, dbo.tb_cadastro_iptu.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.cpf, dbo.tb_contribuinte.rg, dbo.tb_contribuinte.cnpj, dbo.tb_cadastro_iptu.compromissario, dbo.tb_cadastro_iptu.codigo_logradouro, dbo.tb_logradouro.nome, dbo.tb_cadastro_iptu.numero, dbo.tb_cadastro_iptu.codigo_setor, dbo.tb_setor_iptu.descricao, dbo.tb_cadastro_iptu.complemento, dbo.tb_cadastro_iptu.bairro, dbo.tb_cadastro_iptu.loteamento, dbo.tb_cadastro_iptu.quadra, dbo.tb_cadastro_iptu.lote_inscricao, dbo.tb_cadastro_iptu.lote_escritura, dbo.tb_cidades.CidNome, dbo.tb_estados.EstadoSigla, dbo.tb_cadastro_iptu.cep, dbo.tb_cadastro_iptu.endereco_entrega, dbo.tb_cadastro_iptu.numero_entrega, dbo.tb_cadastro_iptu.bairro_entrega, dbo.tb_cadastro_iptu.complemento_entrega, cidades_entrega.CidNome, estados_entrega.EstadoSigla, dbo.tb_cadastro_iptu.cep_entrega, dbo.tb_cadastro_iptu.telefone_contato, dbo.tb_cadastro_iptu.desconto_valorvenal, dbo.tb_cadastro_iptu.desconto_iptu, dbo.tb_cadastro_iptu.desconto_tsu, dbo.tb_cadastro_iptu.codigo_isencao, dbo.tb_cadastro_iptu.terreno, dbo.tb_cadastro_iptu.fracao_terreno, dbo.tb_cadastro_iptu.edificacao, dbo.tb_cadastro_iptu.edificacao_unidade, dbo.tb_cadastro_iptu.testada_imovel, dbo.tb_cadastro_iptu.testada_taxa, dbo.tb_cadastro_iptu.topografia, dbo.tb_cadastro_iptu.pedologia, dbo.tb_cadastro_iptu.frente, dbo.tb_cadastro_iptu.codigo_tipodeconstrucao, tb_tipoconstrucao_iptu.descricao, dbo.tb_cadastro_iptu.codigo_estadoconservacao, dbo.tb_cadastro_iptu.valor_venal_predial, dbo.tb_cadastro_iptu.valor_venal_territorial , dbo.tb_tipoimovel_iptu.descricao, dbo.tb_tipoisencao.descricao,tb_tipoisencao.observacao, dbo.tb_estadoconservacao_iptu.descricao"
        ' The point columns exist only in the complete query, so they join the grouping only for
        ' that layout.
        If RaCompleto.Checked Then
            SQL = SQL & " , dbo.tb_pontos_iptu.descricao, dbo.tb_pontos_iptu.tipo, dbo.tb_pontos_iptu.calculo, dbo.tb_subpontos_iptu.descricao"
        End If
        ' Each ordering starts with the year, then orders by code, contributor name or lot. If no
        ' ordering option is checked, no ORDER BY is added.
        If RaCodigo.Checked Then
            SQL = SQL & " order by tb_cadastro_iptu.exercicio,tb_cadastro_iptu.cadastro "
        End If
        If RaNome.Checked Then
            SQL = SQL & " order by tb_cadastro_iptu.exercicio,tb_contribuinte.nome"
        End If
        If RaLote.Checked Then
            SQL = SQL & " order by tb_cadastro_iptu.exercicio,tb_cadastro_iptu.lote_inscricao"
        End If

        ' Template choice: complete uses the full template, complete-without-points uses the
        ' no-points template, croqui uses the croqui template, and every other layout falls back
        ' to the simple template.
        If RaCompleto.Checked Then
            report.Load(wk_caminho_rel & "\rel_cadastro_imobiliario.mrt")
        Else
            If RaCompletoSPontos.Checked Then
                report.Load(wk_caminho_rel & "\rel_cadastro_imobiliario_sempontos.mrt")
            Else
                If RaCroqui.Checked = False Then
                    report.Load(wk_caminho_rel & "\rel_cadastro_imobiliario_simples.mrt")
                Else
                    report.Load(wk_caminho_rel & "\rel_cadastro_imobiliario_croqui.mrt")
                End If
            End If
        End If


        ' This name is used as both the name and the alias of the single database entry added
        ' below.
        Dim nomeDatabase As String = "fonte_dados"

        ' Every template must contain a data band named DataBand1 whose data source is an SQL
        ' source. The query built above replaces that source's command.
        Dim band As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
        Dim src As Stimulsoft.Report.Dictionary.StiSqlSource = band.DataSource
        ' Clearing the dictionary drops any connection saved in the template, so the report always
        ' runs against the connection string in rel_caminho.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase(nomeDatabase, nomeDatabase, rel_caminho, False))
        ' Each template must declare a variable named "usuario"; it receives the user code and
        ' name joined by a hyphen.
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        src.SqlCommand = SQL

        ' The timeout is raised to 240 because the complete layout can multiply rows per record.
        src.CommandTimeout = 240
        ' The report is compiled after the SQL and variables are set, so the compiled report uses
        ' them.
        report.Compile()
        report.Show()

    End Sub


    ''' <summary>
    ''' Numeric-only input filter: when ValidaTextBox.SoNumeros returns 0, the keystroke is
    ''' discarded. This lets later CDbl and CLng calls receive digit strings when the user types.
    ''' </summary>
    Private Sub TxtCodigoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same numeric-only keystroke filter, for the final code.
    ''' </summary>
    Private Sub TxtCodigoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Binds the property-type combo to codigo and descricao; the SQL builder reads SelectedValue
    ''' as the code.
    ''' </summary>
    Public Sub AlimentaTipo_Imovel()
        Try
            Dim cmd As New SqlDataAdapter("select codigo,descricao from tb_tipoimovel_iptu order by descricao", conn)
            Dim ds As New DataSet
            cmd.Fill(ds)
            CmbCodigo_TipoImovel.DataSource = ds.Tables(0).DefaultView
            CmbCodigo_TipoImovel.DisplayMember = "descricao"
            CmbCodigo_TipoImovel.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The year is set before AlimentaBairro and ALimentaQuadra run, because both read TxtExercicio
    ''' and load nothing when it is empty.
    ''' </summary>
    Private Sub FrmRelCadastroImobiliario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxtExercicio.Text = WkExercicio
        AlimentaContribuinte()
        AlimentaTipo_Imovel()

        AlimentaLogradouro()
        AlimentaBairro()
        ALimentaQuadra()
        ' Binding a combo selects its first row and copies that code into the paired text box.
        ' Clearing the text box and selection here starts the form with no street or contributor
        ' filter.
        TxtCod_Logradouro.Clear()
        CmbLogradouro.SelectedValue = -1

        TxtContribuinte.Clear()
        CmbContribuinte.SelectedIndex = -1

        ' Reset so that no neighbourhood, block or property-type filter is applied until the user
        ' picks one.
        CmbBairro.SelectedIndex = -1
        CmbQuadra.SelectedIndex = -1
        CmbCodigo_TipoImovel.SelectedIndex = -1
        ' GroupBox1 starts disabled. The layout handlers below enable it for the simplified and
        ' croqui layouts and disable it for complete.
        GroupBox1.Enabled = False
    End Sub

    ''' <summary>
    ''' Numeric-only keystroke filter for the year, wired to TxtExercicio.KeyPress.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress_1(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lists only streets with no deletion date, ordered by name, with the name exposed as descr
    ''' for display.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            Dim cmd As New SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            cmd.Fill(ds)
            CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            CmbLogradouro.DisplayMember = "descr"
            CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the distinct blocks recorded for the year in TxtExercicio. The year is passed as a
    ''' parameter, so the combo shows only blocks that appear in that year's records. Load errors
    ''' are shown to the user.
    ''' </summary>
    Public Sub ALimentaQuadra()
        If TxtExercicio.Text <> "" Then
            Try
                Dim cmd As New SqlDataAdapter("select distinct quadra from tb_cadastro_iptu where exercicio= @exercicio order by quadra", conn)
                cmd.SelectCommand.Parameters.AddWithValue("@exercicio", TxtExercicio.Text)
                Dim ds As New DataSet
                cmd.Fill(ds)
                CmbQuadra.DataSource = ds.Tables(0).DefaultView
                CmbQuadra.DisplayMember = "quadra"
                CmbQuadra.ValueMember = "quadra"
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads the distinct neighbourhoods of the chosen year in the same way as ALimentaQuadra.
    ''' </summary>
    Public Sub AlimentaBairro()
        If TxtExercicio.Text <> "" Then
            Try
                Dim cmd As New SqlDataAdapter("select distinct bairro from tb_cadastro_iptu where exercicio= @exercicio order by bairro", conn)
                cmd.SelectCommand.Parameters.AddWithValue("@exercicio", TxtExercicio.Text)
                Dim ds As New DataSet
                cmd.Fill(ds)
                CmbBairro.DataSource = ds.Tables(0).DefaultView
                CmbBairro.DisplayMember = "bairro"
                CmbBairro.ValueMember = "bairro"
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Lists only contributors with no deletion date; the code becomes the combo value that is
    ''' copied into TxtContribuinte.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim cmd As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            cmd.Fill(ds)
            CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            CmbContribuinte.DisplayMember = "nome"
            CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Delete clears both the combo and the code box, which removes the contributor filter.
    ''' </summary>
    Private Sub CmbContribuinte_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Delete
                    CmbContribuinte.SelectedIndex = -1
                    TxtContribuinte.Clear()
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected contributor's code into the text box that the SQL builder reads.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Numeric-only keystroke filter, so the later CDbl and CLng conversions receive digits.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Emptying the code clears the combo selection as well, keeping both controls in agreement.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Also resyncs the code when the combo text changes through typing instead of selection.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Numeric-only keystroke filter for the street code.
    ''' </summary>
    Private Sub TxtCod_Logradouro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCod_Logradouro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On leaving the box, selects the street whose code matches. Val reads the leading digits, so
    ''' "12" selects the street with code 12.
    ''' </summary>
    Private Sub TxtCod_Logradouro_LostFocus(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.LostFocus
        If TxtCod_Logradouro.Text <> "" Then
            CmbLogradouro.SelectedValue = CInt(Val(TxtCod_Logradouro.Text))
        End If
    End Sub

    ''' <summary>
    ''' An empty street code clears the combo selection.
    ''' </summary>
    Private Sub TxtCod_Logradouro_TextChanged(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.TextChanged
        If TxtCod_Logradouro.Text = "" Then
            CmbLogradouro.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Delete clears both the street combo and its code, removing the street filter.
    ''' </summary>
    Private Sub CmbLogradouro_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbLogradouro.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Delete
                    CmbLogradouro.SelectedIndex = -1
                    TxtCod_Logradouro.Clear()
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected street's code into TxtCod_Logradouro, which the SQL builder reads.
    ''' </summary>
    Private Sub CmbLogradouro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLogradouro.SelectedIndexChanged
        Try
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The complete layout turns GroupBox1 off; the next two handlers turn it on for the other
    ''' layouts.
    ''' </summary>
    Private Sub RaCompleto_CheckedChanged(sender As Object, e As EventArgs) Handles RaCompleto.CheckedChanged
        GroupBox1.Enabled = False
    End Sub

    Private Sub RaSimplificado_CheckedChanged(sender As Object, e As EventArgs) Handles RaSimplificado.CheckedChanged
        GroupBox1.Enabled = True
    End Sub


    Private Sub RaCroqui_CheckedChanged(sender As Object, e As EventArgs) Handles RaCroqui.CheckedChanged
        GroupBox1.Enabled = True
    End Sub

    ''' <summary>
    ''' Delete clears the neighbourhood selection, which removes its filter because the builder
    ''' tests the combo text.
    ''' </summary>
    Private Sub CmbBairro_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbBairro.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CmbBairro.SelectedIndex = -1
        End Select
    End Sub

    ''' <summary>
    ''' Delete clears the block selection, removing the block filter.
    ''' </summary>
    Private Sub CmbQuadra_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbQuadra.KeyUp
        Select Case e.KeyCode
            Case Keys.Delete
                CmbQuadra.SelectedIndex = -1
        End Select
    End Sub

    ''' <summary>
    ''' On leaving the box, checks the typed code against the database. An empty result means the
    ''' contributor exists, and the combo is moved to it. Otherwise the user is warned, the code is
    ''' cleared and focus returns to the box.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim achou As String
            achou = BuscaContribuinte(CDbl(TxtContribuinte.Text))
            If achou = "" Then
                CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text))
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts contributors with the given code: it returns "" when at least one exists and "Erro"
    ''' when none does. It opens the shared connection if it is closed and closes it afterwards.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Double) As Object
        Dim comando As New SqlCommand("", conn)
        Dim nErros As Integer

        comando.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        nErros = comando.ExecuteScalar
        conn.Close()
        If (nErros = 0) Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    Private Sub CmbQuadra_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbQuadra.SelectedIndexChanged

    End Sub

    Private Sub CmbCodigo_TipoImovel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCodigo_TipoImovel.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Delete clears the property-type selection, so its filter is not applied.
    ''' </summary>
    Private Sub CmbCodigo_TipoImovel_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCodigo_TipoImovel.KeyUp
        Select Case e.KeyCode
            Case Keys.Delete
                CmbCodigo_TipoImovel.SelectedIndex = -1
        End Select
    End Sub
End Class
