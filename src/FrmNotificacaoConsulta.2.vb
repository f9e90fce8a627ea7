' Lists notifications in a grid loaded through dbNotificacaoConsulta whenever the form is
' activated, prints the focused one, and reverses it. Printing picks a Stimulsoft template from
' the row's sistema and tipo. Sistema 2 terrain notices go to the aviso template, which receives
' only the id. Every other row goes to the diversa template, whose DataBand1 query is rebuilt here
' for that row's id. Reversal is allowed only for notifications generated in the year held by
' WkExercicio, and afterwards the grid is reloaded so the list reflects it.
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid

Imports System.Data.OleDb
Imports Stimulsoft.Report

Imports MySql.Data.MySqlClient

Public Class FrmNotificacaoConsulta

    ''' <summary>
    ''' Shared data-access object: both the grid reload and the reversal go through it.
    ''' </summary>
    Protected objNotificacaoConsulta As New dbNotificacaoConsulta

    ''' <summary>
    ''' Runs on every activation, not only the first load, so the grid is re-queried each time the
    ''' form regains focus, for example after another window has changed notifications.
    ''' </summary>
    Private Sub FrmNotificacaConsulta_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        objNotificacaoConsulta.AlimentaGrid(GridConsulta, GridView1)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Nothing is printed when the grid is empty. The lookups below read the focused row's
        ' sistema, tipo, data_geracao and id cells.
        If GridView1.RowCount > 0 Then

            ' Val turns the sistema cell into a number, so a cell holding "3" gives 3 and selects
            ' the matching Case below.
            Dim sistema As Integer = Val(GridView1.GetFocusedRowCellValue("sistema"))
            Dim tipo As String = GridView1.GetFocusedRowCellValue("tipo").ToString

            ' The year is cut from the text of data_geracao by position, characters 7 to 10, which
            ' expects a day/month/year text form. For example, "25/03/2024 10:00:00" yields
            ' "2024", so exercicio becomes 2024. Only the sistema 2 query uses this value.
            Dim exercicio As Integer = Mid(GridView1.GetFocusedRowCellValue("data_geracao"), 7, 4)


            Dim rel_principal As New Stimulsoft.Report.StiReport
            ' Only sistema 2 rows of tipo NOTIFICACAO_TERRENO use the aviso template, which keeps
            ' its own query and receives just the id. A sistema 2 row of any other tipo falls
            ' through to the diversa template and to Case 2 below.
            If sistema = 2 And tipo = "NOTIFICACAO_TERRENO" Then
                rel_principal.Load(wk_caminho_rel + "\rel_notificacao_aviso.mrt")
                ' Clearing the template's stored connections before adding one that uses
                ' rel_caminho as its connection string makes the report run against that
                ' connection. Both branches register it under the same name, fonte_dados.
                rel_principal.Dictionary.Databases.Clear()
                rel_principal.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                ' The id is handed to the report as its wid variable; Val turns the cell text into
                ' a number.
                rel_principal.Item("wid") = Val(GridView1.GetFocusedRowCellValue("id").ToString)
            Else

                ' One diversa template serves every system, so its DataBand1 query is replaced
                ' below with a query chosen by sistema.
                rel_principal.Load(wk_caminho_rel + "\rel_notificacao_diversa.mrt")
                rel_principal.Dictionary.Databases.Clear()
                rel_principal.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))


                ' The casts expect DataBand1 to exist as a data band fed by an SQL source. That
                ' source's SqlCommand is what gets overwritten after the Select.
                Dim band1 As Stimulsoft.Report.Components.StiDataBand = CType(rel_principal.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)

                Dim sss As Stimulsoft.Report.Dictionary.StiSqlSource = CType(band1.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)
                Dim sqlx As String = ""

                ' The branches share nearly all their column aliases (documento_contribuinte,
                ' nome_contribuinte, the address fields, the corpo_texto fields, dia_atual,
                ' mes_atual, ano_atual, numero_notif and others), so the one template binds
                ' whatever the sistema. They differ mainly in which register table supplies the
                ' name and address.
                Select Case sistema
                    Case 1
                        ' SET LANGUAGE Portuguese precedes the SELECT so that DATENAME(MONTH,
                        ' data_geracao) gives a Portuguese month name for mes_atual. Sistema 1
                        ' takes the address from tb_cadlig_agua through the detail row's cadastro.
                        ' The document is the CPF unless it is empty, NULL or '0', in which case
                        ' the CNPJ is used.
                        sqlx = "SET LANGUAGE Portuguese " +
                                     "SELECT nt.id,nt.data_geracao,nt.sistema,s.descricao AS descricao_sistema,nt.codigo_texto,ntd.cadastro,ntd.contribuinte,CASE WHEN (c.cpf<> '' AND c.cpf IS NOT NULL AND c.cpf<> '0') THEN c.cpf ELSE c.cnpj END AS documento_contribuinte," +
                                     "UPPER(c.nome) AS nome_contribuinte,UPPER(l.nome) AS logradouro_contribuinte,cf.numero AS numero_contribuinte,UPPER(cf.bairro) AS bairro_contribuinte,UPPER(cf.complemento) AS complemento_contribuinte,UPPER(cd.CidNome) AS cidade_contribuinte," +
                                     "UPPER(uf.EstadoSigla) AS uf_contribuinte,cf.cep AS cep_contribuinte,ct.tipo AS corpo_texto_tipo,ct.observacao AS corpo_texto_observacao,ct.texto AS corpo_texto,u.nome AS nome_usuario,u.cargo AS cargo_usuario,CAST(DAY (data_geracao) AS VARCHAR) AS dia_atual," +
                                     "DATENAME (MONTH,data_geracao) AS mes_atual,CAST(YEAR (data_geracao) AS VARCHAR) AS ano_atual,ntd.exercicio,ntd.numero as numero_notif,ntd.compromissario FROM tb_notificacao_aviso nt " +
                                     "LEFT JOIN tb_notificacao_aviso_det ntd ON nt.id=ntd.id_notificacao_aviso " +
                                     "LEFT JOIN tb_corpotexto ct ON nt.codigo_texto=ct.id " +
                                     "LEFT JOIN tb_cadlig_agua cf ON ntd.cadastro=cf.cadastro " +
                                     "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " +
                                     "LEFT JOIN tb_logradouro l ON cf.cod_logradouro=l.codigo " +
                                     "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " +
                                     "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " +
                                     "LEFT JOIN tb_usuario u ON nt.usuario=u.id " +
                                     "LEFT JOIN tb_sistemas s ON nt.sistema=s.codigo " +
                                     "WHERE nt.id=" & Val(GridView1.GetFocusedRowCellValue("id").ToString)
                    Case 2
                        ' Sistema 2 joins tb_cadastro_iptu on both cadastro and exercicio, so only
                        ' the register row for the generation year worked out above matches. If no
                        ' row has that year, the LEFT JOIN leaves the address columns NULL. This
                        ' branch also returns the year as exercicio_cadastro.
                        sqlx = "SET LANGUAGE Portuguese " +
                                     "SELECT nt.id,nt.data_geracao,nt.sistema,s.descricao AS descricao_sistema,nt.codigo_texto,ntd.cadastro,cf.exercicio AS exercicio_cadastro,ntd.contribuinte,CASE WHEN (c.cpf<> '' AND c.cpf IS NOT NULL AND c.cpf<> '0') THEN c.cpf ELSE c.cnpj END AS documento_contribuinte," +
                                     "UPPER(c.nome) AS nome_contribuinte,UPPER(l.nome) AS logradouro_contribuinte,cf.numero AS numero_contribuinte,UPPER(cf.bairro) AS bairro_contribuinte,UPPER(cf.complemento) AS complemento_contribuinte,UPPER(cd.CidNome) AS cidade_contribuinte," +
                                     "UPPER(uf.EstadoSigla) AS uf_contribuinte,cf.cep AS cep_contribuinte,ct.tipo AS corpo_texto_tipo,ct.observacao AS corpo_texto_observacao,ct.texto AS corpo_texto,u.nome AS nome_usuario,u.cargo AS cargo_usuario,CAST(DAY (data_geracao) AS VARCHAR) AS dia_atual," +
                                     "DATENAME (MONTH,data_geracao) AS mes_atual,CAST(YEAR (data_geracao) AS VARCHAR) AS ano_atual,ntd.exercicio,ntd.numero as numero_notif,ntd.compromissario FROM tb_notificacao_aviso nt " +
                                     "LEFT JOIN tb_notificacao_aviso_det ntd ON nt.id=ntd.id_notificacao_aviso " +
                                     "LEFT JOIN tb_corpotexto ct ON nt.codigo_texto=ct.id " +
                                     "LEFT JOIN tb_cadastro_iptu cf ON ntd.cadastro=cf.cadastro and cf.exercicio=" & exercicio &
                                     " LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " +
                                     "LEFT JOIN tb_logradouro l ON cf.codigo_logradouro=l.codigo " +
                                     "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " +
                                     "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " +
                                     "LEFT JOIN tb_usuario u ON nt.usuario=u.id " +
                                     "LEFT JOIN tb_sistemas s ON nt.sistema=s.codigo " +
                                     "WHERE nt.id=" & Val(GridView1.GetFocusedRowCellValue("id").ToString)

                    Case 3
                        ' Sistema 3 reads the name and address from tb_cadastro_fiscal, using
                        ' razaosocial as the name. The document is its cpfcnpj, falling back to
                        ' the contributor's CNPJ when cpfcnpj is empty, NULL or '0'.
                        sqlx = "SET LANGUAGE Portuguese " +
                                     "SELECT nt.id,nt.data_geracao,nt.sistema,s.descricao AS descricao_sistema,nt.codigo_texto,ntd.cadastro,ntd.contribuinte,CASE WHEN (cf.cpfcnpj<> '' AND cf.cpfcnpj IS NOT NULL AND cf.cpfcnpj<> '0') THEN cf.cpfcnpj ELSE " +
                                     "CASE WHEN (c.cnpj<> '' AND c.cnpj IS NOT NULL AND c.cnpj<> '0') THEN c.cnpj ELSE c.cnpj END END AS documento_contribuinte,UPPER(cf.razaosocial) AS nome_contribuinte,UPPER(l.nome) AS logradouro_contribuinte," +
                                     "cf.numero AS numero_contribuinte,UPPER(cf.bairro) AS bairro_contribuinte,UPPER(cf.complemento) AS complemento_contribuinte,UPPER(cd.CidNome) AS cidade_contribuinte,UPPER(uf.EstadoSigla) AS uf_contribuinte,cf.cep AS cep_contribuinte,ct.tipo AS corpo_texto_tipo," +
                                     "ct.observacao AS corpo_texto_observacao,ct.texto AS corpo_texto,u.nome AS nome_usuario,u.cargo AS cargo_usuario,CAST(DAY (data_geracao) AS VARCHAR) AS dia_atual,DATENAME (MONTH,data_geracao) AS mes_atual,CAST(YEAR (data_geracao) AS VARCHAR) AS ano_atual," +
                                     "ntd.exercicio,ntd.numero as numero_notif,ntd.compromissario FROM tb_notificacao_aviso nt " +
                                     "LEFT JOIN tb_notificacao_aviso_det ntd ON nt.id=ntd.id_notificacao_aviso " +
                                     "LEFT JOIN tb_corpotexto ct ON nt.codigo_texto=ct.id " +
                                     "LEFT JOIN tb_cadastro_fiscal cf ON ntd.cadastro=cf.cadastro " +
                                     "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " +
                                     "LEFT JOIN tb_logradouro l ON cf.logradouro=l.codigo " +
                                     "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " +
                                     "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " +
                                     "LEFT JOIN tb_usuario u ON nt.usuario=u.id " +
                                     "LEFT JOIN tb_sistemas s ON nt.sistema=s.codigo " +
                                     "WHERE nt.id=" & Val(GridView1.GetFocusedRowCellValue("id").ToString)

                    Case 4
                        ' Sistema 4 builds the same query text as sistema 3.
                        sqlx = "SET LANGUAGE Portuguese " +
                                     "SELECT nt.id,nt.data_geracao,nt.sistema,s.descricao AS descricao_sistema,nt.codigo_texto,ntd.cadastro,ntd.contribuinte,CASE WHEN (cf.cpfcnpj<> '' AND cf.cpfcnpj IS NOT NULL AND cf.cpfcnpj<> '0') THEN cf.cpfcnpj ELSE " +
                                     "CASE WHEN (c.cnpj<> '' AND c.cnpj IS NOT NULL AND c.cnpj<> '0') THEN c.cnpj ELSE c.cnpj END END AS documento_contribuinte,UPPER(cf.razaosocial) AS nome_contribuinte,UPPER(l.nome) AS logradouro_contribuinte," +
                                     "cf.numero AS numero_contribuinte,UPPER(cf.bairro) AS bairro_contribuinte,UPPER(cf.complemento) AS complemento_contribuinte,UPPER(cd.CidNome) AS cidade_contribuinte,UPPER(uf.EstadoSigla) AS uf_contribuinte,cf.cep AS cep_contribuinte,ct.tipo AS corpo_texto_tipo," +
                                     "ct.observacao AS corpo_texto_observacao,ct.texto AS corpo_texto,u.nome AS nome_usuario,u.cargo AS cargo_usuario,CAST(DAY (data_geracao) AS VARCHAR) AS dia_atual,DATENAME (MONTH,data_geracao) AS mes_atual,CAST(YEAR (data_geracao) AS VARCHAR) AS ano_atual," +
                                     "ntd.exercicio,ntd.numero as numero_notif,ntd.compromissario FROM tb_notificacao_aviso nt " +
                                     "LEFT JOIN tb_notificacao_aviso_det ntd ON nt.id=ntd.id_notificacao_aviso " +
                                     "LEFT JOIN tb_corpotexto ct ON nt.codigo_texto=ct.id " +
                                     "LEFT JOIN tb_cadastro_fiscal cf ON ntd.cadastro=cf.cadastro " +
                                     "LEFT JOIN tb_contribuinte c ON cf.contribuinte=c.codigo " +
                                     "LEFT JOIN tb_logradouro l ON cf.logradouro=l.codigo " +
                                     "LEFT JOIN tb_cidades cd ON cf.cidade=cd.CidadeID " +
                                     "LEFT JOIN tb_estados uf ON cf.uf=uf.EstadoID " +
                                     "LEFT JOIN tb_usuario u ON nt.usuario=u.id " +
                                     "LEFT JOIN tb_sistemas s ON nt.sistema=s.codigo " +
                                     "WHERE nt.id=" & Val(GridView1.GetFocusedRowCellValue("id").ToString)

                    Case Else

                        ' Any other sistema has no register join. The contributor comes straight
                        ' from the detail row and its own address columns are used, with
                        ' ntd.contribuinte returned under the alias Cadastro.
                        sqlx = "SET LANGUAGE Portuguese " +
                                     "SELECT nt.id,nt.data_geracao,nt.sistema,s.descricao AS descricao_sistema,nt.codigo_texto,ntd.contribuinte As Cadastro,CASE WHEN (c.cpf<> '' AND c.cpf IS NOT NULL AND c.cpf<> '0') THEN c.cpf ELSE c.cnpj END AS documento_contribuinte," +
                                     "UPPER(c.nome) AS nome_contribuinte,UPPER(c.logradouro) AS logradouro_contribuinte,c.numero AS numero_contribuinte,UPPER(c.bairro) AS bairro_contribuinte,UPPER(c.complemento) AS complemento_contribuinte,UPPER(cd.CidNome) AS cidade_contribuinte," +
                                     "UPPER(uf.EstadoSigla) AS uf_contribuinte,c.cep AS cep_contribuinte,ct.tipo AS corpo_texto_tipo,ct.observacao AS corpo_texto_observacao,ct.texto AS corpo_texto,u.nome AS nome_usuario,u.cargo AS cargo_usuario,CAST(DAY (data_geracao) AS VARCHAR) AS dia_atual," +
                                     "DATENAME (MONTH,data_geracao) AS mes_atual,CAST(YEAR (data_geracao) AS VARCHAR) AS ano_atual,ntd.exercicio,ntd.numero as numero_notif,ntd.compromissario FROM tb_notificacao_aviso nt " +
                                     "LEFT JOIN tb_notificacao_aviso_det ntd ON nt.id=ntd.id_notificacao_aviso " +
                                     "LEFT JOIN tb_corpotexto ct ON nt.codigo_texto=ct.id " +
                                     "LEFT JOIN tb_contribuinte c ON ntd.contribuinte=c.codigo " +
                                     "LEFT JOIN tb_cidades cd ON c.cidade=cd.CidadeID " +
                                     "LEFT JOIN tb_estados uf ON c.uf=uf.EstadoID " +
                                     "LEFT JOIN tb_usuario u ON nt.usuario=u.id " +
                                     "LEFT JOIN tb_sistemas s ON nt.sistema=s.codigo " +
                                     "WHERE nt.id=" & Val(GridView1.GetFocusedRowCellValue("id").ToString)
                End Select
                ' The new query has to be in place before Compile, which runs after both branches.
                sss.SqlCommand = sqlx

            End If
            rel_principal.Compile()
            rel_principal.Show()
        End If
    End Sub

    Private Sub FrmNotificacaoConsulta_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Reverses the focused notification through estornar, after a year check and a Yes/No
    ''' confirmation.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim codigo As Integer
        If GridView1.RowCount > 0 Then
            ' The print routine cuts the year out of text, but here the cell value is converted to
            ' a Date and Year reads it directly.
            Dim data_geracao As Date = GridView1.GetFocusedRowCellValue("data_geracao")
            ' Reversal is refused unless the generation year equals WkExercicio. For example, a
            ' notification generated in 2023 while WkExercicio is 2024 only shows the message, and
            ' nothing is changed.
            If Year(data_geracao) <> WkExercicio Then
                MsgBox("Não é possível estornar notificações, exercicio da geração inválida para estorno!")
            Else
                If MsgBox("Confirma Estorno do registro selecionado?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Val turns the id cell into the integer key passed to estornar.
                    codigo = Val(GridView1.GetFocusedRowCellValue("id"))
                    objNotificacaoConsulta.estornar(codigo)
                    MsgBox("Operação Concluída com sucesso!")
                    ' Reloading the grid after estornar makes the list show the reversal without
                    ' waiting for the next activation.
                    objNotificacaoConsulta.AlimentaGrid(GridConsulta, GridView1)
                End If
            End If
        End If
    End Sub
End Class
