''' <summary>
''' Lists issued notices and warnings, prints the focused one, and reverses it when it belongs to
''' the current fiscal year. The dbNotificacaoConsulta field fills the grid on every activation and
''' performs the reversal, after which the grid is refilled so the list shows the change. Printing
''' reads sistema, tipo, data_geracao and id from the focused row. Land notices of system 2 go to a
''' template that takes the id as a report variable. All other notices use a generic template whose
''' detail query is rewritten for the system before the report is compiled and shown.
''' </summary>
Public Class FrmNotificacaoConsulta

    ''' <summary>
    ''' This object is shared by the grid refresh and the reversal, and it is created together with
    ''' the form.
    ''' </summary>
    Protected objNotificacaoConsulta As New dbNotificacaoConsulta


    ''' <summary>
    ''' Activated runs each time the form regains focus, so returning from a report viewer or
    ''' another window reloads the list from the database.
    ''' </summary>
    Private Sub FrmNotificacaConsulta_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        objNotificacaoConsulta.AlimentaGrid(GridConsulta, GridView1)
    End Sub


    ''' <summary>
    ''' Picks the template, and for generic notices the query, from the focused row. Every query
    ''' must return the same column aliases, because the one generic template binds its fields by
    ''' those names.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Dim wr_sistema As Integer
        Dim wr_tipo As String
        Dim wr_exercicio As Integer


        ' An empty grid, or the auto-filter row focused, has no row to print.
        If GridView1.RowCount > 0 AndAlso GridView1.GetFocusedRowCellValue("id") IsNot Nothing Then
            ' Val yields 0 for a missing or non-numeric value, which sends the notice to the
            ' generic template and the Case Else query.
            wr_sistema = Val(GridView1.GetFocusedRowCellValue("sistema"))
            wr_tipo = GridView1.GetFocusedRowCellValue("tipo").ToString
            ' This takes characters 7 to 10 of the date's text form, so "15/03/2023 10:00:00"
            ' gives "2023". Only the system 2 query uses it, to join the property record of that
            ' year.
            wr_exercicio = Mid(GridView1.GetFocusedRowCellValue("data_geracao"), 7, 4)


            Dim report As New Stimulsoft.Report.StiReport

            ' Only land notices of system 2 use the fixed template, which reads its own data and
            ' needs just the notice id in the wid variable.
            If wr_sistema = 2 And wr_tipo = "NOTIFICACAO_TERRENO" Then
                report.Load(wk_caminho_rel + "\rel_notificacao_aviso.mrt")
                ' Clearing the stored connections and adding one named fonte_dados makes the
                ' template's sources that use that connection run against rel_caminho instead of
                ' what was saved in the file.
                report.Dictionary.Databases.Clear()
                report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho))
                ' Val of the id text turns a blank or non-numeric id into 0.
                report("wid") = Val(GridView1.GetFocusedRowCellValue("id").ToString)
            Else

                ' Every other notice uses the generic template, which keeps its layout but gets
                ' the SQL of its detail band replaced below.
                report.Load(wk_caminho_rel + "\rel_notificacao_diversa.mrt")
                report.Dictionary.Databases.Clear()
                report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho))

                'Captura o Databand
                Dim bandDetalhe As Stimulsoft.Report.Components.StiDataBand = CType(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
                ' CType throws if DataBand1 is not bound to a SQL source, so the template must
                ' keep that band and that data source type.
                Dim sourceDetalhe As Stimulsoft.Report.Dictionary.StiSqlSource = CType(bandDetalhe.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

                Dim SQL As String = String.Empty

                ' Each branch selects the notice, its detail, text body, issuing user and system,
                ' and takes the taxpayer's name, document and address from the register that
                ' matches the system. All joins are LEFT JOINs, so the notice still prints, with
                ' blank fields, when the detail, register or taxpayer row is missing.
                Select Case wr_sistema
                    Case 1 'Agua
                        ' SET LANGUAGE Portuguese makes DATENAME(MONTH) return the Portuguese
                        ' month name for mes_atual. The document is the cpf unless it is NULL,
                        ' empty or "0", in which case the cnpj is used. The address comes from the
                        ' water connection register tb_cadlig_agua.
                        SQL = "SET LANGUAGE Portuguese " &
                         "SELECT nt.id,nt.data_geracao,nt.sistema,s.descricao AS descricao_sistema,nt.codigo_texto," &
                         "ntd.cadastro,ntd.contribuinte," &
                         "CASE WHEN (c.cpf<> '' AND c.cpf IS NOT NULL AND c.cpf<> '0') THEN c.cpf ELSE c.cnpj END AS documento_contribuinte," &
                         "UPPER(c.nome) AS nome_contribuinte,UPPER(l.nome) AS logradouro_contribuinte,cf.numero AS numero_contribuinte,UPPER(cf.bairro) AS bairro_contribuinte," &
                         "UPPER(cf.complemento) AS complemento_contribuinte,UPPER(cd.CidNome) AS cidade_contribuinte,UPPER(uf.EstadoSigla) AS uf_contribuinte,cf.cep AS cep_contribuinte," &
                         "ct.tipo AS corpo_texto_tipo,ct.observacao AS corpo_texto_observacao,ct.texto AS corpo_texto," &
                         "u.nome AS nome_usuario,u.cargo AS cargo_usuario,CAST(DAY (data_geracao) AS VARCHAR) AS dia_atual," &
                         "DATENAME (MONTH,data_geracao) AS mes_atual,CAST(YEAR (data_geracao) AS VARCHAR) AS ano_atual,ntd.exercicio,ntd.numero as numero_notif,ntd.compromissario " &
                         "FROM tb_notificacao_aviso nt " &
                         "LEFT JOIN tb_notificacao_aviso_det ntd ON nt.id=ntd.id_notificacao_aviso " &
                         "LEFT JOIN tb_corpotexto ct ON nt.codigo_texto=ct.id " &
                         "LEFT JOIN tb_cadlig_agua cf ON ntd.cadastro=cf.cadastro " &
                         "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " &
                         "LEFT JOIN tb_logradouro l ON cf.cod_logradouro=l.codigo " &
                         "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " &
                         "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " &
                         "LEFT JOIN tb_usuario u ON nt.usuario=u.id " &
                         "LEFT JOIN tb_sistemas s ON nt.sistema=s.codigo " &
                         "WHERE nt.id=" & CStr(Val(GridView1.GetFocusedRowCellValue("id").ToString))

                    Case 2
                        ' The property register is joined on both cadastro and the year taken from
                        ' data_geracao. A notice generated in 2023 therefore prints the 2023 owner
                        ' and address, and shows blank taxpayer fields if that year has no row.
                        ' This branch also returns exercicio_cadastro.
                        SQL = "SET LANGUAGE Portuguese " &
                         "SELECT nt.id,nt.data_geracao,nt.sistema,s.descricao AS descricao_sistema,nt.codigo_texto," &
                         "ntd.cadastro,cf.exercicio AS exercicio_cadastro,ntd.contribuinte," &
                         "CASE WHEN (c.cpf<> '' AND c.cpf IS NOT NULL AND c.cpf<> '0') THEN c.cpf ELSE c.cnpj END AS documento_contribuinte," &
                         "UPPER(c.nome) AS nome_contribuinte,UPPER(l.nome) AS logradouro_contribuinte,cf.numero AS numero_contribuinte,UPPER(cf.bairro) AS bairro_contribuinte," &
                         "UPPER(cf.complemento) AS complemento_contribuinte,UPPER(cd.CidNome) AS cidade_contribuinte,UPPER(uf.EstadoSigla) AS uf_contribuinte,cf.cep AS cep_contribuinte," &
                         "ct.tipo AS corpo_texto_tipo,ct.observacao AS corpo_texto_observacao,ct.texto AS corpo_texto," &
                         "u.nome AS nome_usuario,u.cargo AS cargo_usuario,CAST(DAY (data_geracao) AS VARCHAR) AS dia_atual," &
                         "DATENAME (MONTH,data_geracao) AS mes_atual,CAST(YEAR (data_geracao) AS VARCHAR) AS ano_atual,ntd.exercicio,ntd.numero as numero_notif,ntd.compromissario " &
                         "FROM tb_notificacao_aviso nt " &
                         "LEFT JOIN tb_notificacao_aviso_det ntd ON nt.id=ntd.id_notificacao_aviso " &
                         "LEFT JOIN tb_corpotexto ct ON nt.codigo_texto=ct.id " &
                         "LEFT JOIN tb_cadastro_iptu cf ON ntd.cadastro=cf.cadastro and cf.exercicio=" & CStr(wr_exercicio) & " " &
                         "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " &
                         "LEFT JOIN tb_logradouro l ON cf.codigo_logradouro=l.codigo " &
                         "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " &
                         "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " &
                         "LEFT JOIN tb_usuario u ON nt.usuario=u.id " &
                         "LEFT JOIN tb_sistemas s ON nt.sistema=s.codigo " &
                         "WHERE nt.id=" & CStr(Val(GridView1.GetFocusedRowCellValue("id").ToString))


                    ' Fiscal register notices take the name from razaosocial and the document from
                    ' the register's cpfcnpj, falling back to the taxpayer's cnpj when cpfcnpj is
                    ' NULL, empty or "0".
                    Case 3
                        'TERRENO
                        SQL = "SET LANGUAGE Portuguese " &
                        "SELECT nt.id,nt.data_geracao,nt.sistema,s.descricao AS descricao_sistema,nt.codigo_texto," &
                        "ntd.cadastro,ntd.contribuinte," &
                        "CASE WHEN (cf.cpfcnpj<> '' AND cf.cpfcnpj IS NOT NULL AND cf.cpfcnpj<> '0') THEN cf.cpfcnpj ELSE CASE WHEN (c.cnpj<> '' AND c.cnpj IS NOT NULL AND c.cnpj<> '0') THEN c.cnpj ELSE c.cnpj END END AS documento_contribuinte," &
                        "UPPER(cf.razaosocial) AS nome_contribuinte,UPPER(l.nome) AS logradouro_contribuinte,cf.numero AS numero_contribuinte,UPPER(cf.bairro) AS bairro_contribuinte," &
                        "UPPER(cf.complemento) AS complemento_contribuinte,UPPER(cd.CidNome) AS cidade_contribuinte,UPPER(uf.EstadoSigla) AS uf_contribuinte,cf.cep AS cep_contribuinte," &
                        "ct.tipo AS corpo_texto_tipo,ct.observacao AS corpo_texto_observacao,ct.texto AS corpo_texto," &
                        "u.nome AS nome_usuario,u.cargo AS cargo_usuario,CAST(DAY (data_geracao) AS VARCHAR) AS dia_atual," &
                        "DATENAME (MONTH,data_geracao) AS mes_atual,CAST(YEAR (data_geracao) AS VARCHAR) AS ano_atual,ntd.exercicio,ntd.numero as numero_notif,ntd.compromissario " &
                        "FROM tb_notificacao_aviso nt " &
                        "LEFT JOIN tb_notificacao_aviso_det ntd ON nt.id=ntd.id_notificacao_aviso " &
                        "LEFT JOIN tb_corpotexto ct ON nt.codigo_texto=ct.id " &
                        "LEFT JOIN tb_cadastro_fiscal cf ON ntd.cadastro=cf.cadastro " &
                        "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " &
                        "LEFT JOIN tb_logradouro l ON cf.logradouro=l.codigo " &
                        "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " &
                        "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " &
                        "LEFT JOIN tb_usuario u ON nt.usuario=u.id " &
                        "LEFT JOIN tb_sistemas s ON nt.sistema=s.codigo " &
                        "WHERE nt.id=" & CStr(Val(GridView1.GetFocusedRowCellValue("id").ToString))
                    ' Reads the same fiscal register columns and document fallback as system 3.
                    Case 4
                        SQL = "SET LANGUAGE Portuguese " &
                        "SELECT nt.id,nt.data_geracao,nt.sistema,s.descricao AS descricao_sistema,nt.codigo_texto," &
                        "ntd.cadastro,ntd.contribuinte," &
                        "CASE WHEN (cf.cpfcnpj<> '' AND cf.cpfcnpj IS NOT NULL AND cf.cpfcnpj<> '0') THEN cf.cpfcnpj ELSE CASE WHEN (c.cnpj<> '' AND c.cnpj IS NOT NULL AND c.cnpj<> '0') THEN c.cnpj ELSE c.cnpj END END AS documento_contribuinte," &
                        "UPPER(cf.razaosocial) AS nome_contribuinte,UPPER(l.nome) AS logradouro_contribuinte,cf.numero AS numero_contribuinte,UPPER(cf.bairro) AS bairro_contribuinte," &
                        "UPPER(cf.complemento) AS complemento_contribuinte,UPPER(cd.CidNome) AS cidade_contribuinte,UPPER(uf.EstadoSigla) AS uf_contribuinte,cf.cep AS cep_contribuinte," &
                        "ct.tipo AS corpo_texto_tipo,ct.observacao AS corpo_texto_observacao,ct.texto AS corpo_texto," &
                        "u.nome AS nome_usuario,u.cargo AS cargo_usuario,CAST(DAY (data_geracao) AS VARCHAR) AS dia_atual," &
                        "DATENAME (MONTH,data_geracao) AS mes_atual,CAST(YEAR (data_geracao) AS VARCHAR) AS ano_atual,ntd.exercicio,ntd.numero as numero_notif,ntd.compromissario " &
                        "FROM tb_notificacao_aviso nt " &
                        "LEFT JOIN tb_notificacao_aviso_det ntd ON nt.id=ntd.id_notificacao_aviso " &
                        "LEFT JOIN tb_corpotexto ct ON nt.codigo_texto=ct.id " &
                        "LEFT JOIN tb_cadastro_fiscal cf ON ntd.cadastro=cf.cadastro " &
                        "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " &
                        "LEFT JOIN tb_logradouro l ON cf.logradouro=l.codigo " &
                        "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " &
                        "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " &
                        "LEFT JOIN tb_usuario u ON nt.usuario=u.id " &
                        "LEFT JOIN tb_sistemas s ON nt.sistema=s.codigo " &
                        "WHERE nt.id=" & CStr(Val(GridView1.GetFocusedRowCellValue("id").ToString))
                    ' Without a register, the taxpayer code is returned under the Cadastro alias
                    ' and the address comes straight from tb_contribuinte, so the generic template
                    ' still finds the columns it binds to.
                    Case Else 'Servicos + Diversos
                        SQL = "SET LANGUAGE Portuguese " &
                        "SELECT nt.id,nt.data_geracao,nt.sistema,s.descricao AS descricao_sistema,nt.codigo_texto," &
                        "ntd.contribuinte As Cadastro," &
                        "CASE WHEN (c.cpf<> '' AND c.cpf IS NOT NULL AND c.cpf<> '0') THEN c.cpf ELSE c.cnpj END AS documento_contribuinte," &
                        "UPPER(c.nome) AS nome_contribuinte,UPPER(c.logradouro) AS logradouro_contribuinte,c.numero AS numero_contribuinte,UPPER(c.bairro) AS bairro_contribuinte," &
                        "UPPER(c.complemento) AS complemento_contribuinte,UPPER(cd.CidNome) AS cidade_contribuinte,UPPER(uf.EstadoSigla) AS uf_contribuinte,c.cep AS cep_contribuinte," &
                        "ct.tipo AS corpo_texto_tipo,ct.observacao AS corpo_texto_observacao,ct.texto AS corpo_texto," &
                        "u.nome AS nome_usuario,u.cargo AS cargo_usuario,CAST(DAY (data_geracao) AS VARCHAR) AS dia_atual," &
                        "DATENAME (MONTH,data_geracao) AS mes_atual,CAST(YEAR (data_geracao) AS VARCHAR) AS ano_atual,ntd.exercicio,ntd.numero as numero_notif,ntd.compromissario " &
                        "FROM tb_notificacao_aviso nt " &
                        "LEFT JOIN tb_notificacao_aviso_det ntd ON nt.id=ntd.id_notificacao_aviso " &
                        "LEFT JOIN tb_corpotexto ct ON nt.codigo_texto=ct.id " &
                        "LEFT JOIN tb_contribuinte c ON ntd.contribuinte=c.codigo " &
                        "LEFT JOIN tb_cidades cd ON c.cidade=cd.CidadeID " &
                        "LEFT JOIN tb_estados uf ON c.uf=uf.EstadoID " &
                        "LEFT JOIN tb_usuario u ON nt.usuario=u.id " &
                        "LEFT JOIN tb_sistemas s ON nt.sistema=s.codigo " &
                        "WHERE nt.id=" & CStr(Val(GridView1.GetFocusedRowCellValue("id").ToString))
                End Select

                ' The query is swapped in before Compile, so the report runs it instead of the one
                ' saved in the template. Case Else ensures SQL is always set here.
                sourceDetalhe.SqlCommand = SQL
            End If

            ' Compile must follow every change to variables and data sources, since the compiled
            ' report is what Show renders in the viewer.
            report.Compile()
            report.Show()
        End If
    End Sub

    Private Sub FrmNotificacaoConsulta_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Reverses the focused notice only when its generation year equals WkExercicio and the user
    ''' confirms, then refreshes the grid.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        Dim wr_v As Integer
        Dim wr_data As Date

        If GridView1.RowCount > 0 Then
            ' The cell value is converted to a Date implicitly and only its year is compared, so a
            ' notice generated in 2022 cannot be reversed while WkExercicio is 2023.
            wr_data = GridView1.GetFocusedRowCellValue("data_geracao")
            If Year(wr_data) <> WkExercicio Then
                MsgBox("Não é possível estornar notificações, exercicio da geração inválida para estorno!")
                Exit Sub
            Else
                ' Answering No leaves the notice and the grid untouched.
                If MsgBox("Confirma Estorno do registro selecionado?", vbYesNo) = vbYes Then
                    wr_v = Val(GridView1.GetFocusedRowCellValue("id"))
                    ' estornar receives only the notice id, and the grid is reloaded afterwards so
                    ' the list reflects the reversal.
                    objNotificacaoConsulta.estornar(wr_v)

                    MsgBox("Operação Concluída com sucesso!")
                    objNotificacaoConsulta.AlimentaGrid(GridConsulta, GridView1)
                End If
            End If
        End If

    End Sub

End Class
