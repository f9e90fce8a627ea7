' Builds and shows a report of water connections. Button1_Click checks the paired range boxes and
' picks one of two base SQL queries, depending on whether billing rows exist for the working
' exercise. It then appends one AND clause per filled filter, loads the detailed or summary
' template, gives the template's data band the built SQL, and compiles and shows the report. The
' Load handler fills the street, category, exemption and taxpayer combos over the shared
' connection conn; each fill is wrapped so that a failure only shows a message. The taxpayer code
' box and taxpayer combo mirror each other, kept in step by the search dialog and a count query,
' and the scalar queries open conn on demand and close it afterwards.
Imports System.Data.SqlClient
Public Class frmRelLigacoesAgua

    ''' <summary>
    ''' Checks run in this order: code, razao, rota, sequencia, then the date interval. The first
    ''' failure shows a message, focuses a box and exits before any report object is created. In
    ''' each pair, both boxes empty means no filter, and exactly one filled is rejected. Equal
    ''' bounds pass, because only Ini &gt; Fin is refused, so 10 to 10 selects one value.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'verifica codigo inicial e final
        If TxtCodigoIni.Text <> "" Or TxtCodigoFin.Text <> "" Then
            ' Reached only when one side of the pair is filled; focus goes to whichever box is
            ' still empty.
            If TxtCodigoIni.Text = "" Or TxtCodigoFin.Text = "" Then
                MsgBox("Código Inicial e Final Obrigatório!")
                If TxtCodigoIni.Text = "" Then
                    TxtCodigoIni.Focus()
                Else
                    TxtCodigoFin.Focus()
                End If
                Exit Sub
            End If
            ' The bounds are compared as integers, not strings, so "9" to "10" passes (9 < 10),
            ' while a text comparison would have put "9" after "10".
            If Integer.Parse(TxtCodigoIni.Text) > Integer.Parse(TxtCodigoFin.Text) Then
                MsgBox("Código Inicial deve ser menor que o Código Final!")
                TxtCodigoIni.Focus()
                Exit Sub
            End If
        End If

        'verifica razao inicial e final
        If TxtRazaoIni.Text <> "" Or TxtRazaoFin.Text <> "" Then
            If TxtRazaoIni.Text = "" Or TxtRazaoFin.Text = "" Then
                MsgBox("Razão Inicial e Final Obrigatório!")
                If TxtRazaoIni.Text = "" Then
                    TxtRazaoIni.Focus()
                Else
                    TxtRazaoFin.Focus()
                End If
                Exit Sub
            End If
            If Integer.Parse(TxtRazaoIni.Text) > Integer.Parse(TxtRazaoFin.Text) Then
                MsgBox("Razão Inicial deve ser menor que a Razão Final!")
                TxtRazaoIni.Focus()
                Exit Sub
            End If
        End If

        'verifica rota inicial e final
        If TxtRotaIni.Text <> "" Or TxtRotaFin.Text <> "" Then
            If TxtRotaIni.Text = "" Or TxtRotaFin.Text = "" Then
                MsgBox("Rota Inicial e Final Obrigatório!")
                If TxtRotaIni.Text = "" Then
                    TxtRotaIni.Focus()
                Else
                    TxtRotaFin.Focus()
                End If
                Exit Sub
            End If
            If Integer.Parse(TxtRotaIni.Text) > Integer.Parse(TxtRotaFin.Text) Then
                MsgBox("Rota Inicial deve ser menor que a Rota Final!")
                TxtRotaIni.Focus()
                Exit Sub
            End If
        End If

        'verifica sequencia inicial e final
        If TxtSequenciaIni.Text <> "" Or TxtSequenciaFin.Text <> "" Then
            If TxtSequenciaIni.Text = "" Or TxtSequenciaFin.Text = "" Then
                MsgBox("Sequência Inicial e Final Obrigatório!")
                If TxtSequenciaIni.Text = "" Then
                    TxtSequenciaIni.Focus()
                Else
                    TxtSequenciaFin.Focus()
                End If
                Exit Sub
            End If
            If Integer.Parse(TxtSequenciaIni.Text) > Integer.Parse(TxtSequenciaFin.Text) Then
                MsgBox("Sequência Inicial deve ser menor que a Sequência Final!")
                TxtSequenciaIni.Focus()
                Exit Sub
            End If
        End If

        ' The interval is required only when ChData is checked; whether each date is valid was
        ' already checked on LostFocus.
        If ChData.Checked = True Then
            If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
                MsgBox("Intervalo de Data Obrigatório!")
                Exit Sub
            End If
        End If

        Dim report As Stimulsoft.Report.StiReport
        report = New Stimulsoft.Report.StiReport
        Dim strSql As String = ""
        ' VerificaCobranca counts tb_cobranca_agua rows for CadSis.WkExercicio. When any exist,
        ' the billing description is joined for that exercise only; otherwise the query in the
        ' Else branch is used. Both queries end in a WHERE clause, so every later filter is
        ' appended as " AND ...".
        If VerificaCobranca(CadSis.WkExercicio) > 0 Then
            ' For cpf_cnpj, the CASE returns cpf only when cnpj equals ''; a null cnpj falls to
            ' ELSE and yields null. OUTER APPLY with TOP 1 takes at most one tb_cadbanc row per
            ' bank, so several rows for one bank cannot multiply connections. The WHERE tests the
            ' left-joined tb_tipoisencao, so only connections whose exemption code (null read as
            ' 0) matches a type with codigo_sistema 1 are listed.
            strSql = "SELECT DISTINCT dbo.tb_cadlig_agua.cadastro, dbo.tb_contribuinte.nome, " _
                    & "( CASE dbo.tb_contribuinte.cnpj WHEN '' THEN dbo.tb_contribuinte.cpf ELSE dbo.tb_contribuinte.cnpj END ) AS cpf_cnpj, " _
                    & "dbo.tb_cadlig_agua.compromissario, " _
                    & "dbo.tb_cadlig_agua.data_cadastro, dbo.tb_logradouro.nome AS logradouro, dbo.tb_cadlig_agua.numero, " _
                    & "dbo.tb_cadlig_agua.bairro, dbo.tb_cadlig_agua.complemento, dbo.tb_cadlig_agua.cep, dbo.tb_cidades.CidNome, " _
                    & "dbo.tb_estados.EstadoSigla, dbo.tb_cadlig_agua.endereco_entrega, dbo.tb_cadlig_agua.numero_entrega, " _
                    & "dbo.tb_cadlig_agua.bairro_entrega, dbo.tb_cadlig_agua.complemento_entrega, dbo.tb_cadlig_agua.cep_entrega, " _
                    & "cidades_comp.CidNome AS cidade_entrega, estados_comp.EstadoSigla AS uf_entrega, " _
                    & "dbo.tb_cadlig_agua.cod_setor, dbo.tb_setor_agua.descricao AS setor_desc, " _
                    & "dbo.tb_cadlig_agua.rota, dbo.tb_cadlig_agua.sequencia, dbo.tb_cadlig_agua.numero_hidrometro, " _
                    & "dbo.tb_cadlig_agua.categoria, dbo.tb_cadlig_agua.esgoto, dbo.tb_cadlig_agua.situacao, " _
                    & "dbo.tb_cadlig_agua.quadra, dbo.tb_cadlig_agua.lote, dbo.tb_cadlig_agua.data_instalacao_hidrometro, " _
                    & "dbo.tb_cadlig_agua.banco, wbanco.descricao AS banco_desc, wbanco.agencia, dbo.tb_cadlig_agua.numero_conta, " _
                    & "dbo.tb_cadlig_agua.agencia_debito, dbo.tb_cadlig_agua.debito_automatico, dbo.tb_cadlig_agua.vencimento_opc, " _
                    & "dbo.tb_cadlig_agua.codigo_isencao, dbo.tb_tipoisencao.descricao AS isencao_desc, " _
                    & "dbo.tb_cadlig_agua.razao, dbo.tb_cadlig_agua.codigo_cobranca, dbo.tb_cobranca_agua.descricao AS cobranca_desc, " _
                    & "dbo.tb_cadlig_agua.sequencia_entrega, " _
                    & "dbo.tb_cadlig_agua.observacoes " _
                    & "FROM dbo.tb_cadlig_agua LEFT JOIN " _
                    & "dbo.tb_contribuinte ON dbo.tb_cadlig_agua.contribuinte = dbo.tb_contribuinte.codigo LEFT JOIN " _
                    & "dbo.tb_logradouro ON dbo.tb_cadlig_agua.cod_logradouro = dbo.tb_logradouro.codigo LEFT JOIN " _
                    & "dbo.tb_cidades ON dbo.tb_cadlig_agua.cidade = dbo.tb_cidades.CidadeID AND dbo.tb_cadlig_agua.uf = dbo.tb_cidades.EstadoID LEFT JOIN " _
                    & "dbo.tb_estados ON dbo.tb_cidades.EstadoID = dbo.tb_estados.EstadoID LEFT JOIN " _
                    & "dbo.tb_cidades AS cidades_comp ON dbo.tb_cadlig_agua.cidade_entrega = cidades_comp.CidadeID LEFT JOIN " _
                    & "dbo.tb_estados AS estados_comp ON dbo.tb_cadlig_agua.uf_entrega = estados_comp.EstadoID AND " _
                    & "cidades_comp.EstadoID = estados_comp.EstadoID OUTER APPLY " _
                    & "(SELECT TOP 1 * from tb_cadbanc WHERE tb_cadbanc.banco = dbo.tb_cadlig_agua.banco) as wbanco LEFT JOIN " _
                    & "dbo.tb_cobranca_agua ON dbo.tb_cadlig_agua.codigo_cobranca = dbo.tb_cobranca_agua.codigo and tb_cobranca_agua.exercicio = " & CadSis.WkExercicio & " LEFT JOIN " _
                    & "dbo.tb_tipoisencao ON ISNULL(dbo.tb_cadlig_agua.codigo_isencao, 0) = dbo.tb_tipoisencao.codigo LEFT JOIN " _
                    & "dbo.tb_setor_agua ON dbo.tb_cadlig_agua.cod_setor = dbo.tb_setor_agua.codigo " _
                    & "WHERE (dbo.tb_tipoisencao.codigo_sistema = 1)"

        Else
            ' Same columns and joins as above, except the billing join. A null codigo_cobranca is
            ' read as 0, and for each billing code only the row whose exercicio is that code's
            ' highest in tb_cobranca_agua is joined. For example, with rows for 2021 and 2023, the
            ' 2023 description is used.
            strSql = "SELECT distinct dbo.tb_cadlig_agua.cadastro, dbo.tb_contribuinte.nome, " _
                    & "( CASE dbo.tb_contribuinte.cnpj WHEN '' THEN dbo.tb_contribuinte.cpf ELSE dbo.tb_contribuinte.cnpj END ) AS cpf_cnpj, " _
                    & "dbo.tb_cadlig_agua.compromissario, " _
                    & "dbo.tb_cadlig_agua.data_cadastro, dbo.tb_logradouro.nome AS logradouro, dbo.tb_cadlig_agua.numero, " _
                    & "dbo.tb_cadlig_agua.bairro, dbo.tb_cadlig_agua.complemento, dbo.tb_cadlig_agua.cep, dbo.tb_cidades.CidNome, " _
                    & "dbo.tb_estados.EstadoSigla, dbo.tb_cadlig_agua.endereco_entrega, dbo.tb_cadlig_agua.numero_entrega, " _
                    & "dbo.tb_cadlig_agua.bairro_entrega, dbo.tb_cadlig_agua.complemento_entrega, dbo.tb_cadlig_agua.cep_entrega, " _
                    & "cidades_comp.CidNome AS cidade_entrega, estados_comp.EstadoSigla AS uf_entrega, " _
                    & "dbo.tb_cadlig_agua.cod_setor, dbo.tb_setor_agua.descricao AS setor_desc, " _
                    & "dbo.tb_cadlig_agua.rota, dbo.tb_cadlig_agua.sequencia, dbo.tb_cadlig_agua.numero_hidrometro, " _
                    & "dbo.tb_cadlig_agua.categoria, dbo.tb_cadlig_agua.esgoto, dbo.tb_cadlig_agua.situacao, " _
                    & "dbo.tb_cadlig_agua.quadra, dbo.tb_cadlig_agua.lote, dbo.tb_cadlig_agua.data_instalacao_hidrometro, " _
                    & "dbo.tb_cadlig_agua.banco, wbanco.descricao AS banco_desc, wbanco.agencia, dbo.tb_cadlig_agua.numero_conta, " _
                    & "dbo.tb_cadlig_agua.agencia_debito, dbo.tb_cadlig_agua.debito_automatico, dbo.tb_cadlig_agua.vencimento_opc, " _
                    & "dbo.tb_cadlig_agua.codigo_isencao, dbo.tb_tipoisencao.descricao AS isencao_desc, " _
                    & "dbo.tb_cadlig_agua.razao, dbo.tb_cadlig_agua.codigo_cobranca, dbo.tb_cobranca_agua.descricao AS cobranca_desc, " _
                    & "dbo.tb_cadlig_agua.sequencia_entrega, " _
                     & "dbo.tb_cadlig_agua.observacoes " _
                   & "FROM dbo.tb_cadlig_agua LEFT JOIN " _
                    & "dbo.tb_contribuinte ON dbo.tb_cadlig_agua.contribuinte = dbo.tb_contribuinte.codigo LEFT JOIN " _
                    & "dbo.tb_logradouro ON dbo.tb_cadlig_agua.cod_logradouro = dbo.tb_logradouro.codigo LEFT JOIN " _
                    & "dbo.tb_cidades ON dbo.tb_cadlig_agua.cidade = dbo.tb_cidades.CidadeID AND dbo.tb_cadlig_agua.uf = dbo.tb_cidades.EstadoID LEFT JOIN " _
                    & "dbo.tb_estados ON dbo.tb_cidades.EstadoID = dbo.tb_estados.EstadoID LEFT JOIN " _
                    & "dbo.tb_cidades AS cidades_comp ON dbo.tb_cadlig_agua.cidade_entrega = cidades_comp.CidadeID LEFT JOIN " _
                    & "dbo.tb_estados AS estados_comp ON dbo.tb_cadlig_agua.uf_entrega = estados_comp.EstadoID AND " _
                    & "cidades_comp.EstadoID = estados_comp.EstadoID OUTER APPLY " _
                    & "(SELECT TOP 1 * from tb_cadbanc WHERE tb_cadbanc.banco = dbo.tb_cadlig_agua.banco) as wbanco LEFT JOIN " _
                    & "dbo.tb_cobranca_agua ON isnull(dbo.tb_cadlig_agua.codigo_cobranca,0) = dbo.tb_cobranca_agua.codigo " _
                    & "and dbo.tb_cobranca_agua.exercicio = (SELECT MAX(c2.exercicio) FROM tb_cobranca_agua c2 WHERE c2.codigo = dbo.tb_cobranca_agua.codigo) LEFT JOIN " _
                    & "dbo.tb_tipoisencao ON isnull(dbo.tb_cadlig_agua.codigo_isencao,0) = dbo.tb_tipoisencao.codigo LEFT JOIN " _
                    & "dbo.tb_setor_agua ON dbo.tb_cadlig_agua.cod_setor = dbo.tb_setor_agua.codigo " _
                    & "WHERE (dbo.tb_tipoisencao.codigo_sistema = 1)"
        End If

        ' The code below finds DataBand1 and Text7 by name and treats the band's source as an
        ' StiSqlSource, so either template loaded here has to provide both.
        If RaDetalhado.Checked = True Then
            report.Load(CadSis.wk_caminho_rel + "\rel_ligacoes_agua.mrt")
        Else
            report.Load(CadSis.wk_caminho_rel + "\rel_ligacoes_agua_resumido.mrt")
        End If

        'alimenta database e usuário do relatório
        report.Dictionary.Databases.Clear()
        ' Clearing the dictionary first leaves fonte_dados, built from CadSis.rel_caminho, as the
        ' only database the report knows.
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        ' The report shows the user as code and name joined by a hyphen, e.g. code 12 and user
        ' ADMIN give "12-ADMIN".
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        ' The band's SqlCommand is overwritten at the end, and Text7's text gets the sewage and
        ' situation suffixes appended, so these lookups must happen before the filters are built.
        Dim band As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
        Dim band_dataSource As Stimulsoft.Report.Dictionary.StiSqlSource = band.DataSource
        Dim texto As Stimulsoft.Report.Components.StiText = report.GetComponentByName("Text7")

        If CmbLogradouro.Text <> "" Then
            ' The street filter uses the codigo bound as ValueMember in AlimentaLogradouro, not
            ' the displayed name.
            strSql = strSql + " AND tb_cadlig_agua.cod_logradouro = " & CmbLogradouro.SelectedValue
        End If
        If TxtContribuinte.Text <> "" Then
            ' RaProprietario selects the contribuinte column and the other choice selects
            ' cod_compromissario. Val keeps only the leading number, so "123" gives 123. This
            ' mapping holds even when Load has swapped the two radio captions.
            If RaProprietario.Checked = True Then
                strSql = strSql + " AND tb_cadlig_agua.contribuinte = " & Val(TxtContribuinte.Text)
            Else
                strSql = strSql + " AND tb_cadlig_agua.cod_compromissario = " & Val(TxtContribuinte.Text)
            End If
        End If
        If CmbCategoria.Text <> "" Then
            ' The category code is compared as a quoted string literal.
            strSql = strSql + " AND tb_cadlig_agua.categoria = '" & CmbCategoria.SelectedValue & "'"
        End If
        ' Validation has already guaranteed that pair boxes are either both filled or both empty.
        ' The text goes into the SQL as an unquoted number, giving an inclusive range.
        If TxtCodigoIni.Text <> "" And TxtCodigoFin.Text <> "" Then
            strSql = strSql + " AND tb_cadlig_agua.cadastro >= " + TxtCodigoIni.Text + " AND tb_cadlig_agua.cadastro <= " + TxtCodigoFin.Text
        End If
        If TxtRazaoIni.Text <> "" And TxtRazaoFin.Text <> "" Then
            strSql = strSql + " AND tb_cadlig_agua.razao >= " + TxtRazaoIni.Text + " AND tb_cadlig_agua.razao <= " + TxtRazaoFin.Text
        End If
        If TxtRotaIni.Text <> "" And TxtRotaFin.Text <> "" Then
            strSql = strSql + " AND tb_cadlig_agua.rota >= " + TxtRotaIni.Text + " AND tb_cadlig_agua.rota <= " + TxtRotaFin.Text
        End If
        If TxtSequenciaIni.Text <> "" And TxtSequenciaFin.Text <> "" Then
            strSql = strSql + " AND tb_cadlig_agua.sequencia >= " + TxtSequenciaIni.Text + " AND tb_cadlig_agua.sequencia <= " + TxtSequenciaFin.Text
        End If
        If TxtExercicioInstal.Text <> "" Then
            ' The two installation-year bounds are independent, so filling only the start, e.g.
            ' 2010, gives year(data_instalacao_hidrometro) >= 2010 with no upper limit.
            strSql = strSql + " AND year(tb_cadlig_agua.data_instalacao_hidrometro) >= " & Val(TxtExercicioInstal.Text)
        End If
        If TxtExercicioInstalF.Text <> "" Then
            strSql = strSql + " AND year(tb_cadlig_agua.data_instalacao_hidrometro) <= " & Val(TxtExercicioInstalF.Text)
        End If

        If ChCpfCnpj.Checked = True Then
            ' Keeps only taxpayers missing both CPF and CNPJ, each counted as missing when null or
            ' ''.
            strSql = strSql + " AND (tb_contribuinte.cpf is null or tb_contribuinte.cpf ='')" _
                        + " AND (tb_contribuinte.cnpj is null or tb_contribuinte.CNPJ ='')"

        End If
        If RaSemHidro.Checked = True Then
            ' "Without meter" means numero_hidrometro is null or empty.
            strSql = strSql + " AND (tb_cadlig_agua.numero_hidrometro is null or tb_cadlig_agua.numero_hidrometro = '')"
        End If
        If RaComHidro.Checked = True Then
            ' For a non-null value, the row passes when numero_hidrometro <> '' holds. For a null
            ' value, neither comparison is true, so the row does not pass.
            strSql = strSql + " AND (not tb_cadlig_agua.numero_hidrometro = null or tb_cadlig_agua.numero_hidrometro <> '')"
        End If
        If TxtQuadra.Text <> "" Then
            ' Doubling each apostrophe keeps the typed value inside one SQL string literal, e.g.
            ' D'A becomes 'D''A'. The same is done for lote and bairro.
            strSql = strSql + " AND  tb_cadlig_agua.quadra = '" & TxtQuadra.Text.Replace("'", "''") & "'"
        End If
        If TxtLote.Text <> "" Then
            strSql = strSql + " AND  tb_cadlig_agua.lote = '" & TxtLote.Text.Replace("'", "''") & "'"
        End If
        If TxtBairro.Text <> "" Then
            ' Substring match on the neighbourhood: "Centro" also matches "Jardim Centro".
            strSql = strSql + " AND  tb_cadlig_agua.bairro LIKE '%" & TxtBairro.Text.Replace("'", "''") & "%'"
        End If
        If CmbCodigo_Isencao.Text <> "" Then
            ' The exemption code comes from the codigo ValueMember set in AlimentaIsencao.
            strSql = strSql + " AND  tb_cadlig_agua.codigo_isencao = " & CmbCodigo_Isencao.SelectedValue & ""
        End If
        If ChData.Checked = True Then
            ' CDate parses both boxes with the current culture, and they are rewritten as
            ' yyyy-MM-dd. BETWEEN includes both ends, so 01/03 to 31/03 covers the whole month.
            strSql = strSql + " And tb_cadlig_agua.data_cadastro between '" & CDate(TxtDataIni.Text).ToString("yyyy-MM-dd") _
                + "' and '" & CDate(TxtDataFin.Text).ToString("yyyy-MM-dd") & "'"
        End If
        ' The title suffix follows the selected index (0 means COM ESGOTO), while the SQL filter
        ' follows the item text "1 - Sim". Each SQL branch accepts both the coded form and the
        ' plain SIM/NÃO stored values.
        If CmbEsgoto.SelectedIndex <> -1 Then
            If CmbEsgoto.SelectedIndex = 0 Then
                texto.Text.Value += " - COM ESGOTO"
            Else
                texto.Text.Value += " - SEM ESGOTO"
            End If
            If CmbEsgoto.Text = "1 - Sim" Then
                strSql = strSql + " AND (tb_cadlig_agua.esgoto = '1 - Sim' or tb_cadlig_agua.esgoto = 'SIM')"
            Else
                strSql = strSql + " AND (tb_cadlig_agua.esgoto = '2 - Não' or tb_cadlig_agua.esgoto = 'NÃO')"
            End If

        End If
        ' The suffix starts with " E" when a sewage suffix was already added, and with " - "
        ' otherwise. The title uses the part after " - ", e.g. "1 - Ativa" becomes "ATIVA", but
        ' SITUACAO is compared with the whole combo text.
        If CmbSituacao.SelectedIndex <> -1 Then
            If CmbEsgoto.SelectedIndex <> -1 Then
                texto.Text.Value += " E SITUACÃO: " & Split(CmbSituacao.Text, " - ")(1).ToUpper
            Else
                texto.Text.Value += " - SITUACÃO: " & Split(CmbSituacao.Text, " - ")(1).ToUpper
            End If
            strSql = strSql + " AND tb_cadlig_agua.SITUACAO = '" & CmbSituacao.Text & "'"
        End If

        'ordenação do relatório
        If RaCadastro.Checked = True Then
            strSql = strSql + " ORDER BY tb_cadlig_agua.cadastro"
        ElseIf RaNome.Checked = True Then
            strSql = strSql + " ORDER BY tb_contribuinte.nome"
        ElseIf RaSequencia.Checked = True Then
            strSql = strSql + " ORDER BY tb_cadlig_agua.sequencia"
        ElseIf RALogr.Checked = True Then
            strSql = strSql + " ORDER BY logradouro,numero"
        ElseIf RaSeqEntrega.Checked = True Then
            strSql = strSql + " ORDER BY sequencia_entrega,numero"
        End If

        ' The SQL is assigned before Compile so the compiled report runs this query and not the
        ' one saved in the template.
        band_dataSource.SqlCommand = strSql
        report.Compile()
        report.Show()


    End Sub
    ''' <summary>
    ''' Lists only exemption types with codigo_sistema 1, the same restriction the report's WHERE
    ''' applies. Each item shows "code - description"; in T-SQL, CAST to varchar without a length
    ''' yields at most 30 characters.
    ''' </summary>
    Sub AlimentaIsencao()
        Try
            Dim ad As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_tipoisencao where codigo_sistema = 1 order by codigo", conn)
            Dim ds As New DataSet
            ad.Fill(ds)
            CmbCodigo_Isencao.DataSource = ds.Tables(0).DefaultView
            CmbCodigo_Isencao.DisplayMember = "coluna12"
            CmbCodigo_Isencao.ValueMember = "codigo"


        Catch ex As Exception
            MsgBox("Erro ao carregar isenções: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the row count for the exercise as an untyped result, which Button1_Click compares
    ''' with 0. The exercise is passed as a BigInt parameter. The connection is opened only when
    ''' closed, and it is closed after the read either way.
    ''' </summary>
    Public Function VerificaCobranca(exercicio As Integer)
        Dim i As Integer
        Dim cmd As SqlClient.SqlCommand
        cmd = New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cobranca_agua where exercicio=@exercicio"
        cmd.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        i = cmd.ExecuteScalar
        conn.Close()
        Return i
    End Function
    ''' <summary>
    ''' ValidaTextBox.SoNumeros returns 0 for a key to reject. Setting Handled stops that character
    ''' from reaching the box. Every KeyPress handler below that calls it relies on the same rule.
    ''' </summary>
    Private Sub TxtCodigoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCodigoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigoFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtRazaoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRazaoIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtRazaoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRazaoFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtRotaIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRotaIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtRotaFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRotaFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtSequenciaIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSequenciaIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtSequenciaFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSequenciaFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The Delete key clears the selection, which Button1_Click reads as "no sewage filter". The
    ''' other combos use the same pattern.
    ''' </summary>
    Private Sub CmbEsgoto_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbEsgoto.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbEsgoto.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbSituacao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSituacao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSituacao.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' The four lookup lists are bound first, and only then are the combos assigned SelectedValue
    ''' -1 and the date boxes emptied.
    ''' </summary>
    Private Sub frmRelLigacoesAgua_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaLogradouro()
        AlimentaCategoria()
        AlimentaIsencao()
        AlimentaContribuinte()
        TxtDataIni.Text = ""
        TxtDataFin.Text = ""
        CmbLogradouro.SelectedValue = -1
        CmbCategoria.SelectedValue = -1
        CmbCodigo_Isencao.SelectedValue = -1
        CmbContribuinte.SelectedValue = -1
        ' When the setting is "Sim", the two radio captions are swapped. The column chosen in
        ' Button1_Click still follows RaProprietario.Checked, so only the wording changes.
        If CadSis.WkAguaContrib_Usuario = "Sim" Then
            RaProprietario.Text = "Usuário\Compromissario"
            RaCompromissario.Text = "Proprietário"
        End If


    End Sub
    ''' <summary>
    ''' Only streets without dt_exclusao are listed, ordered by name; codigo is the value the report
    ''' filter uses.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            Dim ad As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            ad.Fill(ds)
            CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            CmbLogradouro.DisplayMember = "descr"
            CmbLogradouro.ValueMember = "codigo"


        Catch ex As Exception
            MsgBox("Erro ao carregar logradouros: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' All categories are listed as "code - description"; the codigo value is what gets quoted into
    ''' the report filter.
    ''' </summary>
    Public Sub AlimentaCategoria()
        Try
            Dim ad As New SqlClient.SqlDataAdapter("SELECT codigo, CAST (codigo AS VARCHAR) + ' - ' + descricao AS descricao FROM tb_agua_categoria", conn)
            Dim ds As New DataSet
            ad.Fill(ds)
            CmbCategoria.DataSource = ds.Tables(0).DefaultView
            CmbCategoria.DisplayMember = "descricao"
            CmbCategoria.ValueMember = "codigo"


        Catch ex As Exception
            MsgBox("Erro ao carregar categorias: " & ex.Message)
        End Try
    End Sub

    Private Sub CmbLogradouro_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbLogradouro.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbLogradouro.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCategoria_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCategoria.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCategoria.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtExercicioInstal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicioInstal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicioInstalF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicioInstalF.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty box is prefilled with today's date. Otherwise the whole text is selected so that
    ''' typing replaces it.
    ''' </summary>
    Private Sub TxtDataIni_GotFocus(sender As Object, e As EventArgs) Handles TxtDataIni.GotFocus
        If TxtDataIni.Text = "" Then
            TxtDataIni.Text = Now.Date
        Else
            Me.TxtDataIni.SelectionStart = 0
            Me.TxtDataIni.SelectionLength = Len(TxtDataIni.Text)
        End If
    End Sub
    ''' <summary>
    ''' After the digit filter, a slash is appended when the text is 2 or 5 characters long and the
    ''' key is not backspace (8). This check runs whether or not the key was rejected. Typing 1, 5,
    ''' 0 gives "15", then "15/" is added before the 0 lands, giving "15/0". The caret is moved to
    ''' the end so the next character follows the slash.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> 8 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub
    ''' <summary>
    ''' Text that IsDate rejects is cleared and focus is returned. This is why Button1_Click only
    ''' has to check that the boxes are filled.
    ''' </summary>
    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        If TxtDataIni.Text <> "" Then
            If Not IsDate(TxtDataIni.Text) Then
                MsgBox("Data Inválida!")
                TxtDataIni.Text = ""
                TxtDataIni.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same prefill and select-all behaviour as for the start date.
    ''' </summary>
    Private Sub TxtDataFin_GotFocus(sender As Object, e As EventArgs) Handles TxtDataFin.GotFocus
        If TxtDataFin.Text = "" Then
            TxtDataFin.Text = Now.Date
        Else
            Me.TxtDataFin.SelectionStart = 0
            Me.TxtDataFin.SelectionLength = Len(TxtDataFin.Text)
        End If
    End Sub
    ''' <summary>
    ''' Inserts slashes after day and month, as for the start date.
    ''' </summary>
    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> 8 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub
    ''' <summary>
    ''' Same validity check as for the start date.
    ''' </summary>
    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        If TxtDataFin.Text <> "" Then
            If Not IsDate(TxtDataFin.Text) Then
                MsgBox("Data Inválida!")
                TxtDataFin.Text = ""
                TxtDataFin.Focus()
            End If
        End If
    End Sub

    Private Sub CmbCodigo_Isencao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCodigo_Isencao.SelectedIndexChanged

    End Sub

    Private Sub CmbCodigo_Isencao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCodigo_Isencao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Isencao.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' BuscaContribuinte returns "" when the code exists and "Erro" when it does not. On success
    ''' the combo is moved to the same code; otherwise the box is cleared and refocused.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim ret As String = BuscaContribuinte(TxtContribuinte.Text)
            If ret = "" Then
                CmbContribuinte.SelectedValue = TxtContribuinte.Text
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The text code is converted to Double for the parameter and concatenated into the count
    ''' query. The result is untyped: "" when at least one row exists, "Erro" for zero. The
    ''' connection handling matches VerificaCobranca.
    ''' </summary>
    Public Function BuscaContribuinte(codigo As Double)

        Dim cmd As SqlClient.SqlCommand
        cmd = New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim i As Integer = cmd.ExecuteScalar
        conn.Close()
        If i = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Lists only taxpayers without dt_exclusao, while BuscaContribuinte counts every row. A code
    ''' can therefore pass the existence check and still be missing from the combo.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim ad As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            ad.Fill(ds)
            CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            CmbContribuinte.DisplayMember = "nome"
            CmbContribuinte.ValueMember = "codigo"


        Catch ex As Exception
            MsgBox("Erro ao carregar contribuintes: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Emptying the code box clears the combo, so the two never disagree when the box is empty.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub
    ''' <summary>
    ''' Clears both the combo and the code box, which also removes the taxpayer filter in
    ''' Button1_Click.
    ''' </summary>
    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected code into the box, which in turn raises TextChanged. Any exception from
    ''' the assignment is ignored and leaves the box as it was.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the taxpayer search modally and reads codContrib whatever the dialog result. An empty
    ''' code only returns focus to the box; a code is written to both the box and the combo.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click


        Dim frm As New FrmPesquisaContribuinte
        Dim ret As DialogResult = frm.ShowDialog
        Dim strCod As String = frm.codContrib
        If strCod = vbNullString Or strCod = "" Then
            TxtContribuinte.Focus()
        Else
            TxtContribuinte.Text = strCod
            CmbContribuinte.SelectedValue = strCod
        End If

    End Sub
End Class
