' Builds and previews a licence report from one button click. The handler finds which licence rows
' to print: either a single id that objFiscalAlvara.BuscaId returns from the exercise, number and
' registry fields of the FrmFiscalAlvara default instance, or every digit run typed in TxtId.
' TxtTipoAlvara picks the report template and its matching SELECT. The handler then points the
' template at the CadSis connection, sets the user, mayor and signer variables, places the SQL
' into the DataBand1 data source, and compiles and shows the report. FrmFiscalAlvara must already
' hold the chosen licence, because its fields feed both the id lookup and the wkpref flag.
Imports Stimulsoft.Report
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
''' <summary>
''' Prints the licence chosen on FrmFiscalAlvara, or those whose ids are in TxtId (one typed here,
''' or the ticked ones FrmFiscalImpressaoAlvara hands on), with the responsible signer picked on this
''' form.
''' </summary>
Public Class FrmRelRespEmissaoAlvara

    ' Instancia do database 
    Protected objFiscalAlvara As New dbFiscalAlvara

    ''' <summary>
    ''' Validates the input, resolves the ids, builds the SQL and shows the report; nothing is
    ''' printed unless the guard below and the id check both pass.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Either both this form's exercise and number boxes are filled or TxtId is filled;
        ' otherwise the click does nothing and shows no message.
        If (TxtExercicio.Text <> "" And TxtNumeroAlvara.Text <> "") Or TxtId.Text <> "" Then

            ' res stays empty whenever TxtId is used, so later steps test TxtId directly instead
            ' of res.
            Dim res As String = ""
            ' The ids are the digit runs of TxtId, so a text without any digit names no licence.
            If (TxtId.Text <> "" And Not System.Text.RegularExpressions.Regex.IsMatch(TxtId.Text, "\d")) Then
                MsgBox("Id inválido!")
                Exit Sub
            End If
            ' The lookup reads FrmFiscalAlvara's exercise, number and registry, not this form's
            ' TxtExercicio and TxtNumeroAlvara, which only act as the gate above.
            If (TxtId.Text = "") Then
                res = objFiscalAlvara.BuscaId(FrmFiscalAlvara.TxtExercicio.Text, FrmFiscalAlvara.TxtNumero_Alvara.Text, FrmFiscalAlvara.TxtCadastro.Text)
            End If

            ' With TxtId empty, an empty string from BuscaId means there is no id to print, and
            ' control falls to the support message at the end.
            If (res <> "" Or TxtId.Text <> "") Then
                Dim pRep As New StiReport

                Dim txt_select As String = ""


                '0=permanente 1= eventual

                If (TxtTipoAlvara.Text = "0") Then
                    ' The template path is CadSis.wk_caminho_rel with a backslash and the file
                    ' name appended, so wk_caminho_rel must not end in a separator of its own.
                    pRep.Load(CadSis.wk_caminho_rel & "\rel_fiscal_alvara.mrt")
                    If (TxtId.Text = "") Then
                        ' The permanent query takes its company data from tb_cadastro_fiscal.
                        ' Street, city and state use inner joins, so a licence lacking any of them
                        ' returns no row, while both CNAE joins are left joins and give nulls when
                        ' a code is absent. CDbl(res) throws InvalidCastException if res is not
                        ' numeric; for res "42" the filter reads "WHERE tb_fiscal_alvara.id = 42".
                        txt_select = "SELECT tb_fiscal_alvara.id AS alvara_id, tb_fiscal_alvara.exercicio AS alvara_exercicio, " & _
                        "tb_fiscal_alvara.numero_alvara AS alvara_numero, tb_fiscal_alvara.cadastro AS alvara_cadastro, " & _
                        "tb_fiscal_alvara.validade AS alvara_validade, tb_fiscal_alvara.observacoes AS alvara_observacoes, " & _
                        "tb_cadastro_fiscal.razaosocial, " & _
                        "tb_cadastro_fiscal.nomefantasia, " & _
                        "tb_cadastro_fiscal.data_abertura, " & _
                        "tb_cadastro_fiscal.cpfcnpj, " & _
                        "tb_cadastro_fiscal.inscr_estadual, " & _
                        "tb_logradouro.nome AS logradouro_nome, " & _
                        "tb_cadastro_fiscal.numero, " & _
                        "tb_cadastro_fiscal.bairro, " & _
                        "tb_cadastro_fiscal.complemento, " & _
                        "tb_cidades.CidNome AS cidade_nome, " & _
                        "tb_estados.EstadoSigla AS estado_sigla, " & _
                        "tb_cadastro_fiscal.cep, " & _
                        "tb_cadastro_fiscal.atividade_principal, " & _
                        "tb_cadastro_fiscal.inscr_municipal, " & _
                        "tb_cadastro_fiscal.cadastro, " & _
                        "secundario.codigo, " & _
                        "tb_cadastro_fiscal.codigo_cnae_principal, " & _
                        "secundario.descricao, " & _
                        "secundario.codigo AS codigo_secundario, " & _
                        "secundario.descricao AS descricao_secundario, " & _
                        "tb_cadastro_fiscal.codigo_cnae_secundario, " & _
                        "principal.codigo AS codigo_principal, " & _
                        "principal.descricao AS descricao_principal, " & _
                        "tb_fiscal_alvara.horario_func_ini, " & _
                        "tb_fiscal_alvara.horario_func_fin, " & _
                        "tb_fiscal_alvara.HoraSabIni, " & _
                        "tb_fiscal_alvara.HoraSabFin, " & _
                        "tb_fiscal_alvara.HoraDomIni, " & _
                        "tb_fiscal_alvara.HoraDomFin, " & _
                        "tb_fiscal_alvara.HoraFerIni, " & _
                        "tb_fiscal_alvara.HoraFerFin " & _
                        "FROM tb_fiscal_alvara " & _
                        "INNER JOIN tb_cadastro_fiscal ON tb_fiscal_alvara.cadastro = tb_cadastro_fiscal.cadastro " & _
                        "INNER JOIN tb_logradouro ON tb_cadastro_fiscal.logradouro = tb_logradouro.codigo " & _
                        "INNER JOIN tb_cidades ON tb_cadastro_fiscal.cidade = tb_cidades.CidadeID " & _
                        "INNER JOIN tb_estados ON tb_cadastro_fiscal.uf = tb_estados.EstadoID " & _
                        "LEFT JOIN tb_cnae_fiscal principal ON tb_cadastro_fiscal.codigo_cnae_principal = principal.codigo " & _
                        "LEFT JOIN tb_cnae_fiscal secundario ON tb_cadastro_fiscal.codigo_cnae_secundario = secundario.codigo " & _
                        "WHERE tb_fiscal_alvara.id = " & CDbl(res)
                    Else
                        ' Only the digit runs of TxtId reach the IN list, so separators and other
                        ' characters are dropped. "12, 15;7" gives "IN (12,15,7)", and "1.5" gives
                        ' two ids, "IN (1,5)". The digit check above means the list is never
                        ' empty.
                        txt_select = "SELECT tb_fiscal_alvara.id AS alvara_id, tb_fiscal_alvara.exercicio AS alvara_exercicio, " & _
                    "tb_fiscal_alvara.numero_alvara AS alvara_numero, tb_fiscal_alvara.cadastro AS alvara_cadastro, " & _
                    "tb_fiscal_alvara.validade AS alvara_validade, tb_fiscal_alvara.observacoes AS alvara_observacoes, " & _
                    "tb_cadastro_fiscal.razaosocial, " & _
                    "tb_cadastro_fiscal.nomefantasia, " & _
                    "tb_cadastro_fiscal.data_abertura, " & _
                    "tb_cadastro_fiscal.cpfcnpj, " & _
                    "tb_cadastro_fiscal.inscr_estadual, " & _
                    "tb_logradouro.nome AS logradouro_nome, " & _
                    "tb_cadastro_fiscal.numero, " & _
                    "tb_cadastro_fiscal.bairro, " & _
                    "tb_cadastro_fiscal.complemento, " & _
                    "tb_cidades.CidNome AS cidade_nome, " & _
                    "tb_estados.EstadoSigla AS estado_sigla, " & _
                    "tb_cadastro_fiscal.cep, " & _
                    "tb_cadastro_fiscal.atividade_principal, " & _
                    "tb_cadastro_fiscal.inscr_municipal, " & _
                    "tb_cadastro_fiscal.cadastro, " & _
                    "secundario.codigo, " & _
                    "tb_cadastro_fiscal.codigo_cnae_principal, " & _
                    "secundario.descricao, " & _
                    "secundario.codigo AS codigo_secundario, " & _
                    "secundario.descricao AS descricao_secundario, " & _
                    "tb_cadastro_fiscal.codigo_cnae_secundario, " & _
                    "principal.codigo AS codigo_principal, " & _
                    "principal.descricao AS descricao_principal, " & _
                    "tb_fiscal_alvara.horario_func_ini, " & _
                    "tb_fiscal_alvara.horario_func_fin, " & _
                    "tb_fiscal_alvara.HoraSabIni, " & _
                    "tb_fiscal_alvara.HoraSabFin, " & _
                    "tb_fiscal_alvara.HoraDomIni, " & _
                    "tb_fiscal_alvara.HoraDomFin, " & _
                    "tb_fiscal_alvara.HoraFerIni, " & _
                    "tb_fiscal_alvara.HoraFerFin " & _
                    "FROM tb_fiscal_alvara " & _
                    "INNER JOIN tb_cadastro_fiscal ON tb_fiscal_alvara.cadastro = tb_cadastro_fiscal.cadastro " & _
                    "INNER JOIN tb_logradouro ON tb_cadastro_fiscal.logradouro = tb_logradouro.codigo " & _
                    "INNER JOIN tb_cidades ON tb_cadastro_fiscal.cidade = tb_cidades.CidadeID " & _
                    "INNER JOIN tb_estados ON tb_cadastro_fiscal.uf = tb_estados.EstadoID " & _
                    "LEFT JOIN tb_cnae_fiscal principal ON tb_cadastro_fiscal.codigo_cnae_principal = principal.codigo " & _
                    "LEFT JOIN tb_cnae_fiscal secundario ON tb_cadastro_fiscal.codigo_cnae_secundario = secundario.codigo " & _
                    "WHERE tb_fiscal_alvara.id IN (" & String.Join(",", System.Text.RegularExpressions.Regex.Matches(TxtId.Text, "\d+").Cast(Of System.Text.RegularExpressions.Match).Select(Function(m) m.Value)) & ")"
                    End If
                Else
                    ' The eventual template expects the contributor columns selected below, not
                    ' the company columns of the permanent report.
                    pRep.Load(CadSis.wk_caminho_rel & "\rel_fiscal_alvara_eventual.mrt")
                    If (TxtId.Text = "") Then
                        ' Eventual licences join tb_contribuinte on cadastro = codigo instead of
                        ' the fiscal registry. tb_contribuinte.logradouro is selected raw, with no
                        ' street-name join, and any licence without a matching city or state row
                        ' drops out.
                        txt_select = "SELECT tb_fiscal_alvara.id AS alvara_id, tb_fiscal_alvara.exercicio AS alvara_exercicio, " & _
                   "tb_fiscal_alvara.numero_alvara AS alvara_numero, tb_fiscal_alvara.cadastro AS alvara_cadastro, " & _
                   "tb_fiscal_alvara.validade AS alvara_validade, tb_fiscal_alvara.observacoes AS alvara_observacoes, " & _
                   "tb_cidades.CidNome AS cidade_nome, " & _
                   "tb_estados.EstadoSigla AS estado_sigla, " & _
                   "tb_contribuinte.nome, " & _
                   "tb_contribuinte.cpf, " & _
                   "tb_contribuinte.rg, " & _
                   "tb_contribuinte.cnpj, " & _
                   "tb_contribuinte.logradouro, " & _
                   "tb_contribuinte.numero, " & _
                   "tb_contribuinte.bairro, " & _
                   "tb_contribuinte.complemento, " & _
                   "tb_contribuinte.cep, " & _
                   "tb_fiscal_alvara.horario_func_ini, " & _
                   "tb_fiscal_alvara.horario_func_fin, " & _
                   "tb_fiscal_alvara.HoraSabIni, " & _
                   "tb_fiscal_alvara.HoraSabFin, " & _
                   "tb_fiscal_alvara.HoraDomIni, " & _
                   "tb_fiscal_alvara.HoraDomFin, " & _
                   "tb_fiscal_alvara.HoraFerIni, " & _
                   "tb_fiscal_alvara.HoraFerFin " & _
                   "FROM tb_fiscal_alvara " & _
                   "INNER JOIN tb_contribuinte ON tb_fiscal_alvara.cadastro = tb_contribuinte.codigo " & _
                   "INNER JOIN tb_cidades ON tb_contribuinte.cidade = tb_cidades.CidadeID " & _
                   "INNER JOIN tb_estados ON tb_contribuinte.uf = tb_estados.EstadoID " & _
                   "WHERE tb_fiscal_alvara.id = " & CDbl(res)
                    Else
                        ' The IN list is built the same way as in the permanent branch, so the
                        ' same TxtId gives the same set of ids under either template.
                        txt_select = "SELECT tb_fiscal_alvara.id AS alvara_id, tb_fiscal_alvara.exercicio AS alvara_exercicio, " & _
                       "tb_fiscal_alvara.numero_alvara AS alvara_numero, tb_fiscal_alvara.cadastro AS alvara_cadastro, " & _
                       "tb_fiscal_alvara.validade AS alvara_validade, tb_fiscal_alvara.observacoes AS alvara_observacoes, " & _
                       "tb_cidades.CidNome AS cidade_nome, " & _
                       "tb_estados.EstadoSigla AS estado_sigla, " & _
                       "tb_contribuinte.nome, " & _
                       "tb_contribuinte.cpf, " & _
                       "tb_contribuinte.rg, " & _
                       "tb_contribuinte.cnpj, " & _
                       "tb_contribuinte.logradouro, " & _
                       "tb_contribuinte.numero, " & _
                       "tb_contribuinte.bairro, " & _
                       "tb_contribuinte.complemento, " & _
                       "tb_contribuinte.cep, " & _
                       "tb_fiscal_alvara.horario_func_ini, " & _
                       "tb_fiscal_alvara.horario_func_fin, " & _
                       "tb_fiscal_alvara.HoraSabIni, " & _
                       "tb_fiscal_alvara.HoraSabFin, " & _
                       "tb_fiscal_alvara.HoraDomIni, " & _
                       "tb_fiscal_alvara.HoraDomFin, " & _
                       "tb_fiscal_alvara.HoraFerIni, " & _
                       "tb_fiscal_alvara.HoraFerFin " & _
                       "FROM tb_fiscal_alvara " & _
                       "INNER JOIN tb_contribuinte ON tb_fiscal_alvara.cadastro = tb_contribuinte.codigo " & _
                       "INNER JOIN tb_cidades ON tb_contribuinte.cidade = tb_cidades.CidadeID " & _
                       "INNER JOIN tb_estados ON tb_contribuinte.uf = tb_estados.EstadoID " & _
                       "WHERE tb_fiscal_alvara.id IN (" & String.Join(",", System.Text.RegularExpressions.Regex.Matches(TxtId.Text, "\d+").Cast(Of System.Text.RegularExpressions.Match).Select(Function(m) m.Value)) & ")"

                    End If
                End If


                ' Clearing the dictionary and adding "fonte_dados" with CadSis.rel_caminho
                ' replaces any connection saved in the .mrt file, so the report queries the
                ' database this program is configured for.
                pRep.Dictionary.Databases.Clear()
                pRep.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                ' The user variable is the user code and name joined by a hyphen; code 5 with name
                ' "ana" prints as "5-ana".
                pRep.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario  'Usuario logado no sistema 
                ' These values, like the SQL set below, are assigned before Compile so the
                ' compiled report starts with them.
                pRep("id_usuario") = CadSis.WkCodUsuario
                ' wkpref is set only when FrmFiscalAlvara's type combo is at index 0; for any
                ' other index the template keeps its own value for the variable.
                If (FrmFiscalAlvara.CmbTipo.SelectedIndex = "0") Then
                    If (FrmFiscalAlvara.ChPrefeito.Checked = True) Then
                        pRep.Dictionary.Variables("wkpref").Value = "S" ' imprime no lugar do prefeito
                    Else
                        pRep.Dictionary.Variables("wkpref").Value = "N"
                    End If
                End If

                ' The radio choice drives two things together: the responsavel value, 0 or 1, and
                ' whether the Text39 component is printed. Text39 is shown only for rbRespCad.
                Dim wktext As Stimulsoft.Report.Components.StiText = pRep.GetComponentByName("Text39")
                If (rbRespCad.Checked = True) Then
                    pRep("responsavel") = 0
                    wktext.Enabled = True
                Else
                    pRep("responsavel") = 1
                    wktext.Enabled = False
                End If

                ' The query is placed on the source behind DataBand1, so that band must use an SQL
                ' source for the cast to StiSqlSource to succeed.
                Dim bndDet As Stimulsoft.Report.Components.StiDataBand = pRep.GetComponentByName("DataBand1")
                Dim objDataSource As Stimulsoft.Report.Dictionary.StiSqlSource = bndDet.DataSource
                objDataSource.SqlCommand = txt_select

                ' Compile comes after every variable and the SQL have been set, and Show then
                ' opens the preview window.
                pRep.Compile()
                pRep.Show()

            Else
                ' Reached only when TxtId is empty and BuscaId returned an empty string.
                MsgBox("Problemas na Impressão, contate o suporte técnico!")
            End If

        End If
    End Sub

End Class
