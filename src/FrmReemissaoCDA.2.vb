' Reissues either a debt certificate (Button3) or a petition (Button5) for a typed year and
' certificate number, using Stimulsoft report templates that are shown on screen or exported as
' one PDF per matching row. Both handlers first ask objReemissaoCertidao.BuscaTipoWIDCertidao for
' a type string and an execution id. An empty type stops with a not-found message, "por cadastro"
' selects one query and template family, and any other value selects the contributor family. Each
' path builds a SQL text, loads an .mrt file from CadSis.wk_caminho_rel, swaps in a connection
' built from CadSis.rel_caminho, sets report variables and puts the SQL on DataBand1's source
' before compiling or rendering. The three Busca functions read legal-basis texts for the year,
' and only the certificate path passes them to its templates.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Export

''' <summary>
''' The handlers keep no state between clicks beyond the form's controls and the lookup field below,
''' so each click reads TxtExercicio, TxtCDA, ChPDF, RaDetalhada and ChAssinatura afresh.
''' </summary>
Public Class FrmReemissaoCDA

    ''' <summary>
    ''' Created with the form and used by both buttons. Only its BuscaTipoWIDCertidao is called
    ''' here, and the list it returns is read by position: index 0 is the type string and index 1 is
    ''' the execution id.
    ''' </summary>
    Protected objReemissaoCertidao As dbReemissaoCDA = New dbReemissaoCDA

#Region " Validação da Entrada de Dados "
    ''' <summary>
    ''' Filters keystrokes in the year box: the key's code goes through ValidaTextBox.SoNumeros, and
    ''' a result of 0 means the key is rejected.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim kAsc As New Short
        ' Asc gives the character code of the pressed key, which is the value SoNumeros receives.
        kAsc = Asc(e.KeyChar)
        kAsc = ValidaTextBox.SoNumeros(kAsc)
        If (kAsc = 0) Then


            ' Setting Handled keeps the rejected character out of the box. The button handlers
            ' convert this text with CInt, and any text that still fails that conversion ends in
            ' their Catch.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter for the number box. The buttons convert its text with CDec for the SQL and also
    ''' pass it as the raw string to BuscaTipoWIDCertidao.
    ''' </summary>
    Private Sub TxtCDA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCDA.KeyPress
        Dim kAsc As New Short
        kAsc = Asc(e.KeyChar)
        kAsc = ValidaTextBox.SoNumeros(kAsc)
        If (kAsc = 0) Then

            e.Handled = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Reissues the debt certificate. The legal-basis texts and the lookup run first. Then either
    ''' one preview report is built and shown, or, after a confirmation and a save dialog, one PDF
    ''' is rendered for each row found in tb_execucao_debitos. Any exception anywhere in the handler
    ''' lands in the single Catch at the end, which aborts the rest of the work, including any
    ''' remaining PDFs.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        'alterei aqui para nova impressao - certidao
        Try
            ' Both boxes must be non-empty. If either is blank, the click does nothing and shows
            ' no message.
            If Me.TxtExercicio.Text <> "" And Me.TxtCDA.Text <> "" Then 'nao pode ter em branco
                Dim arraylist As New ArrayList
                Dim retorno As String = ""
                Dim wid As Double = 0


                ' These are fetched before the lookup, even when the certificate then turns out to
                ' be missing. A year text too large for CInt throws here and reaches the Catch.
                ' msVl, jrVl and crVl go unchanged into the templates, both in the preview and in
                ' each PDF.
                Dim msVl = BuscaFundamentoMulta(CInt(TxtExercicio.Text))
                Dim jrVl = BuscaFundamentoJuros(CInt(TxtExercicio.Text))
                Dim crVl = BuscaFundamentoCorre(CInt(TxtExercicio.Text))

                ' Index 0 is compared as a String, and index 1 is converted to Double when
                ' assigned to wid. A list with fewer than two items throws and reaches the Catch.
                arraylist = objReemissaoCertidao.BuscaTipoWIDCertidao(CInt(Me.TxtExercicio.Text), Me.TxtCDA.Text)
                retorno = arraylist(0)
                wid = arraylist(1)
                Dim report As StiReport
                Dim databand As Stimulsoft.Report.Components.StiDataBand
                Dim sqldatasource1 As StiSqlSource
                Dim wwhere As String = ""
                Dim img As StiImage

                ' An empty type means no certificate matched the year and number, so the handler
                ' leaves after the message without building any report.
                If retorno = "" Then 'registro foi modificado
                    MsgBox("Exercício\Certidão não Localizada!")
                    Exit Sub

                Else 'registro OK

                    wwhere = ""
                    'Verificação para geração Arquivo PDF, ou visualização Certidao
                    If Me.ChPDF.Checked = False Then
                        ' A new report object is created per click, so nothing set on a previous
                        ' preview carries over.
                        report = New StiReport

                        ' Only the string "por cadastro" selects the per-cadastro query and
                        ' templates; any other non-empty type goes to the contributor branch.
                        If retorno = "por cadastro" Then
                            ' Per-cadastro query: address, city, state and system come from the
                            ' tb_execucao_debitos header. tb_processo and the second
                            ' tb_contribuinte alias, tb_compromissario, are LEFT JOINs, so a
                            ' certificate with no process record or no compromissário still
                            ' prints, with those columns null. Year and number are spliced in as
                            ' converted numbers: boxes "2019" and "0045" become certidao_exercicio
                            ' = 2019 and certidao_numero = 45. @wid stays a named placeholder, and
                            ' the id reaches the report separately as the variable wid.
                            wwhere = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, " &
                                          "tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_processo.processo_adm,tb_execucao_debitos_det.dt_atualizacao,dbo.tb_execucao_debitos.compromissario,tb_compromissario.nome as compromissario_nome,tb_compromissario.cpf as compromissario_cpf,tb_compromissario.rg as compromissario_rg " &
                                          "FROM   tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao " &
                                          "INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao " &
                                          "INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN " &
                                          "tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN " &
                                          "tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo INNER JOIN " &
                                          "tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN " &
                                          "tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID LEFT JOIN " &
                                          "tb_processo ON tb_execucao_debitos.certidao_exercicio = tb_processo.ano_certidao AND" &
                                          " tb_execucao_debitos.certidao_numero = tb_processo.n_certidao " &
                                          "left JOIN dbo.tb_contribuinte AS tb_compromissario ON dbo.tb_execucao_debitos.compromissario = tb_compromissario.codigo " &
                                          "WHERE  tb_execucao.id = @wid AND tb_execucao_debitos.certidao_exercicio = " & CInt(Me.TxtExercicio.Text) & " and tb_execucao_debitos.certidao_numero = " & CDec(Me.TxtCDA.Text)
                            ' RaDetalhada picks the detailed template, otherwise the summary one.
                            ' Either file must exist under CadSis.wk_caminho_rel, or Load throws
                            ' into the Catch.
                            If Me.RaDetalhada.Checked Then
                                report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida.mrt")
                            Else ' Resumida
                                report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_resumida.mrt")
                            End If
                        Else 'Contribuinte
                            ' Any non-empty type other than "por cadastro" lands here. This query
                            ' filters by @wid and by the typed year and number. Addresses come
                            ' from tb_execucao_debitos_det (the det_* columns). The taxpayer's own
                            ' city and state are joined a second time, as tb_cidade1 and
                            ' tb_estado1. All joins are INNER, so a detail row with no matching
                            ' city, state or system is left out.
                            wwhere = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, " &
                                 "tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, " &
                                 "tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_execucao_debitos_det.endereco AS det_ende, tb_execucao_debitos_det.bairro AS det_bairro, tb_execucao_debitos_det.complemento AS det_comple, tb_execucao_debitos_det.cep AS det_cep, " &
                                 "tb_execucao_debitos_det.setor AS det_setor, tb_execucao_debitos_det.quadra AS det_quadra, tb_execucao_debitos_det.lote AS det_lote, tb_execucao_debitos_det.razao_social, tb_cidade1.CidNome AS cidade1, tb_estado1.EstadoSigla AS estado1,tb_execucao_debitos_det.dt_atualizacao FROM   tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao " &
                                 "INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo " &
                                 "INNER JOIN tb_estados ON tb_execucao_debitos_det.estado = tb_estados.EstadoID INNER JOIN tb_cidades ON tb_execucao_debitos_det.cidade = tb_cidades.CidadeID " &
                                    "INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo " &
                                                "INNER JOIN tb_cidades tb_cidade1 ON tb_execucao_debitos.cidade = tb_cidade1.CidadeID INNER JOIN tb_estados tb_estado1 ON tb_execucao_debitos.estado = tb_estado1.EstadoID WHERE  tb_execucao.id = @wid and tb_execucao_debitos.certidao_exercicio = " & CInt(Me.TxtExercicio.Text) & " and tb_execucao_debitos.certidao_numero = " & CDec(Me.TxtCDA.Text)
                            ' Same detailed-or-summary choice, applied to the contributor
                            ' templates.
                            If Me.RaDetalhada.Checked Then
                                report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib_detalhado.mrt")
                            Else  ' Resumida
                                report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib.mrt")
                            End If
                        End If


                        ' Each template must have a band named DataBand1 whose source is an SQL
                        ' source. A missing band gives Nothing here and the next line then throws;
                        ' a source of another type fails the CType. Either way the Catch reports
                        ' it.
                        databand = CType(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
                        sqldatasource1 = CType(databand.DataSource, StiSqlSource)
                        ' Clearing the dictionary's databases before adding one means only the
                        ' connection built from CadSis.rel_caminho is used at run time. The entry
                        ' is named fonte_dados, so a source in the template that refers to that
                        ' database name resolves to this connection.
                        report.Dictionary.Databases.Clear()
                        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                        ' wid is the id from the lookup, for the @wid placeholder in the SQL.
                        ' wexercicio takes CadSis.WkExercicio, not the year typed in TxtExercicio.
                        report("wid") = wid
                        report("wexercicio") = CadSis.WkExercicio
                        ' The pairing is crosswise to the call order above: crVl (tb_referencia
                        ' observacao) feeds wcorrecao, msVl (leicobranca) feeds wmultajuros, and
                        ' jrVl (leicobranca_juros) feeds wjuros. An empty string from a missing
                        ' entry or a failed lookup is passed through as is.
                        report.Dictionary.Variables.Item("wcorrecao").Value = crVl
                        report.Dictionary.Variables.Item("wmultajuros").Value = msVl
                        report.Dictionary.Variables.Item("wjuros").Value = jrVl

                        ' The SQL replaces whatever command the template held. It is set before
                        ' Compile so that the query the report runs is this one.
                        sqldatasource1.SqlCommand = wwhere

                        ' In the preview, Image2 is looked up only for the per-cadastro templates,
                        ' and ChAssinatura enables or hides it. Contributor templates are shown
                        ' without Image2 being touched.
                        If retorno = "por cadastro" Then
                            img = CType(report.GetComponentByName("Image2"), Stimulsoft.Report.Components.StiImage)
                            If Me.ChAssinatura.Checked = True Then
                                img.Enabled = True
                            Else
                                img.Enabled = False
                            End If
                        End If

                        ' Compile builds the report with the dictionary, variables and SQL set
                        ' above; Show then runs the query and opens the viewer.
                        report.Compile()
                        report.Show()
                    Else
                        ' PDF path. Answering No leaves before any dialog, query or file.
                        If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                        'AQUI PARA SALVAR AQUIVO PDF
                        Dim endereco As String = "" 'nome raiz
                        Dim enderecoI As String = "" 'nome + numero certidao.pdf
                        ' Cancel is detected through an empty FileName rather than through the
                        ' dialog's result, which leads to the "Operação Cancelada!" message.
                        Dim savepdf As New SaveFileDialog
                        Dim p As Integer
                        ' Only .pdf is offered, so the chosen name normally ends in the extension
                        ' that the next lines strip off.
                        savepdf.Filter = "PDF File|*.pdf"
                        savepdf.Title = "Salvar Aquivo PDF"
                        savepdf.ShowDialog()
                        If savepdf.FileName <> "" Then
                            endereco = savepdf.FileName
                            ' Strips the extension to get a name stem. For C:\out\certidoes.pdf
                            ' the last dot is at position 17, p becomes 16 and enderecoI is
                            ' C:\out\certidoes, so certificate 45 is written to
                            ' C:\out\certidoes45.pdf. With no dot, p would be -1 and Mid would
                            ' throw into the Catch.
                            p = InStrRev(endereco, ".")
                            p = p - 1
                            enderecoI = Mid(endereco, 1, p)

                            Dim ds As New DataSet
                            ' Lists the certificate rows to export, using parameters for id, year
                            ' and number, giving one row per matching tb_execucao_debitos record.
                            ' With zero rows no file is written, yet the success message still
                            ' appears. Several rows with the same number would all target the same
                            ' file name.
                            Dim da As New SqlClient.SqlDataAdapter("Select certidao_exercicio,certidao_numero from tb_execucao_debitos where id_execucao = @wid and tb_execucao_debitos.certidao_exercicio=@exercicio and tb_execucao_debitos.certidao_numero=@numero", CadSis.conn)
                            da.SelectCommand.Parameters.Add("@wid", SqlDbType.Int).Value = wid
                            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CInt(Me.TxtExercicio.Text)
                            ' CDec of the typed number feeds the Decimal parameter, so leading
                            ' zeros in TxtCDA do not change the match.
                            da.SelectCommand.Parameters.Add("@numero", SqlDbType.Decimal).Value = CDec(Me.TxtCDA.Text)
                            da.Fill(ds)
                            ' Everything inside the loop is rebuilt for each row, so one row's
                            ' report object and SQL are never reused for the next.
                            For Each row As DataRow In ds.Tables(0).Rows
                                If retorno = "por cadastro" Then
                                    ' Same per-cadastro query as the preview, except that the
                                    ' WHERE filters only on @wid and this row's certidao_numero,
                                    ' without the year. The number is appended through the row
                                    ' value's ToString.
                                    wwhere = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, " &
                                                  "tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_processo.processo_adm,tb_execucao_debitos_det.dt_atualizacao,dbo.tb_execucao_debitos.compromissario,tb_compromissario.nome as compromissario_nome,tb_compromissario.cpf as compromissario_cpf,tb_compromissario.rg as compromissario_rg " &
                                                  "FROM   tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao " &
                                                  "INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao " &
                                                  "INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN " &
                                                  "tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN " &
                                                  "tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo INNER JOIN " &
                                                  "tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN " &
                                                  "tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID LEFT JOIN " &
                                                  "tb_processo ON tb_execucao_debitos.certidao_exercicio = tb_processo.ano_certidao AND" &
                                                  " tb_execucao_debitos.certidao_numero = tb_processo.n_certidao " &
                                                  "left JOIN dbo.tb_contribuinte AS tb_compromissario ON dbo.tb_execucao_debitos.compromissario = tb_compromissario.codigo " &
                                                  "WHERE  tb_execucao.id = @wid and tb_execucao_debitos.certidao_numero = " & row("certidao_numero").ToString
                                Else 'Contribuinte
                                    ' Contributor query as in the preview, with the same WHERE
                                    ' change: @wid and this row's number, with no year.
                                    wwhere = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, " &
                                             "tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, " &
                                             "tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_execucao_debitos_det.endereco AS det_ende, tb_execucao_debitos_det.bairro AS det_bairro, tb_execucao_debitos_det.complemento AS det_comple, tb_execucao_debitos_det.cep AS det_cep, " &
                                             "tb_execucao_debitos_det.setor AS det_setor, tb_execucao_debitos_det.quadra AS det_quadra, tb_execucao_debitos_det.lote AS det_lote, tb_execucao_debitos_det.razao_social, tb_cidade1.CidNome AS cidade1, tb_estado1.EstadoSigla AS estado1,tb_execucao_debitos_det.dt_atualizacao FROM   tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao " &
                                             "INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo " &
                                             "INNER JOIN tb_estados ON tb_execucao_debitos_det.estado = tb_estados.EstadoID INNER JOIN tb_cidades ON tb_execucao_debitos_det.cidade = tb_cidades.CidadeID " &
                                             "INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo " &
                                             "INNER JOIN tb_cidades tb_cidade1 ON tb_execucao_debitos.cidade = tb_cidade1.CidadeID INNER JOIN tb_estados tb_estado1 ON tb_execucao_debitos.estado = tb_estado1.EstadoID WHERE  tb_execucao.id = @wid and tb_execucao_debitos.certidao_numero = " & row("certidao_numero").ToString
                                End If
                                'faz no loop
                                Dim nreport As New StiReport
                                ' RaDetalhada is not read in this loop. Per-cadastro always loads
                                ' the file the detailed preview uses, and other types load the
                                ' file the summary contributor preview uses.
                                If retorno = "por cadastro" Then
                                    nreport.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida.mrt")
                                Else 'contribuinte
                                    nreport.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib.mrt")
                                End If
                                ' Each template loaded here must have a DataBand1 whose source is
                                ' an SQL source, as in the preview.
                                Dim ndataBand As Stimulsoft.Report.Components.StiDataBand = CType(nreport.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
                                Dim nsqldatasource1 As StiSqlSource = CType(ndataBand.DataSource, StiSqlSource)
                                ' Unlike the preview, Image2 is fetched and toggled for both
                                ' types, so each template loaded above must contain an Image2
                                ' component. Otherwise nimg is Nothing, setting Enabled throws,
                                ' and the Catch stops the remaining exports.
                                Dim nimg As StiImage = CType(nreport.GetComponentByName("Image2"), Stimulsoft.Report.Components.StiImage)


                                If Me.ChAssinatura.Checked = True Then
                                    nimg.Enabled = True
                                Else
                                    nimg.Enabled = False
                                End If

                                ' Same connection swap as the preview, repeated because every
                                ' iteration loads a fresh report.
                                nreport.Dictionary.Databases.Clear()

                                nreport.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

                                ' wid and wexercicio are set here, and the legal bases read above
                                ' fill wcorrecao, wmultajuros and wjuros, as in the preview.
                                nreport("wid") = wid
                                nreport("wexercicio") = CadSis.WkExercicio
                                nreport.Dictionary.Variables.Item("wcorrecao").Value = crVl
                                nreport.Dictionary.Variables.Item("wmultajuros").Value = msVl
                                nreport.Dictionary.Variables.Item("wjuros").Value = jrVl

                                ' Set before Render so that this row's query is the one that runs.
                                nsqldatasource1.SqlCommand = wwhere

                                ' Render fills the pages without opening a viewer. The export then
                                ' writes them to the stem plus this row's number plus .pdf.
                                nreport.Render()
                                Dim nexport As New StiPdfExportService
                                ' Each file name ends in the row's certidao_numero, which keeps
                                ' files for different numbers apart.
                                nexport.ExportPdf(nreport, enderecoI & row("certidao_numero").ToString & ".pdf")
                                ' Reset and the Nothing assignments drop this row's report and
                                ' exporter before the next iteration builds new ones.
                                nreport.Reset()
                                nreport = Nothing
                                nexport = Nothing
                            Next
                            ' Shown after the loop ends, whether it wrote one file, several or
                            ' none.
                            MsgBox("Geração dos Arquivos Concluída com Sucesso!")
                        Else
                            ' Reached when the dialog was closed without a file name. No query
                            ' runs and no file is produced.
                            MsgBox("Operação Cancelada!")
                        End If
                    End If 'fim verificacao pdf
                End If
            End If
        Catch ex As Exception
            ' Any failure in the handler, from a bad conversion to a missing template or
            ' component, shows the exception text followed by "Certidão Inválida!" and stops
            ' there.
            MsgBox(ex.Message & " - Certidão Inválida!")
        End Try

    End Sub



    ''' <summary>
    ''' Reissues the petition for the typed year and number. It follows the same lookup,
    ''' preview-or-PDF split and per-row export as Button3_Click, with these differences: no
    ''' legal-basis texts are fetched, the templates are the rel_peticao files with no
    ''' detailed-or-summary choice, no Image2 is toggled, and wdata1 is set.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            ' Blank boxes end the click silently, as in Button3_Click.
            If Me.TxtExercicio.Text <> "" And Me.TxtCDA.Text <> "" Then 'nao pode ter em branco
                Dim arraylist As New ArrayList
                Dim retorno As String = ""
                Dim wid As Double = 0

                ' The year is converted to Integer while the number is passed as text. A
                ' non-numeric year throws, and the Catch answers with its fixed message.
                arraylist = objReemissaoCertidao.BuscaTipoWIDCertidao(CInt(Me.TxtExercicio.Text), Me.TxtCDA.Text)
                retorno = arraylist(0)
                wid = arraylist(1)
                Dim report As StiReport
                Dim databand As Stimulsoft.Report.Components.StiDataBand
                Dim sqldatasource1 As StiSqlSource
                Dim wwhere As String = ""

                ' An empty type means the year and number matched nothing, so no report is built.
                If retorno = "" Then 'registro foi modificado
                    MsgBox("Exercício\Certidão não Localizada!")
                    Exit Sub

                Else 'registro OK

                    wwhere = ""
                    'Verificação para geração Arquivo PDF, ou visualização Certidao
                    If Me.ChPDF.Checked = False Then
                        report = New StiReport

                        If retorno = "por cadastro" Then
                            ' Per-cadastro petition query: system, city and state all join on the
                            ' tb_execucao_debitos header, and every join is INNER, so a
                            ' certificate lacking any of those lookups returns no rows. Year and
                            ' number are spliced in as converted numbers and @wid stays a
                            ' placeholder. The trailing & "" adds nothing to the text.
                            wwhere = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, " &
                                                        "tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, " &
                                                        "tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual," &
                                                        " tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, " &
                                                        "tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, " &
                                                        "tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, " &
                                                        "tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela," &
                                                        " tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, " &
                                                        "tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, " &
                                                        "tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo  " &
                                                        "FROM   tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN" &
                                                           " tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN  " &
                                                            "tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN  " &
                                                            "tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo INNER JOIN  " &
                                                            "tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN " &
                                                            "tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID WHERE  tb_execucao.id = @wid and tb_execucao_debitos.certidao_exercicio = " & CInt(Me.TxtExercicio.Text) & " and tb_execucao_debitos.certidao_numero = " & CDec(Me.TxtCDA.Text) & ""
                            report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida.mrt")
                        Else 'Contribuinte
                            ' Contributor petition query: same columns, but tb_sistemas joins on
                            ' each detail row's system. City and state still come from the header,
                            ' not from the detail row as in Button3_Click's contributor query.
                            wwhere = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, " &
                                                        "tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, " &
                                                        "tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual," &
                                                        " tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, " &
                                                        "tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, " &
                                                        "tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, " &
                                                        "tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela," &
                                                        " tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, " &
                                                        "tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, " &
                                                        "tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo  " &
                                                        "FROM   tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN" &
                                                           " tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN  " &
                                                            "tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN  " &
                                                            "tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN " &
                                                            "tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID INNER JOIN " &
                                                           "tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo WHERE  tb_execucao.id = @wid and tb_execucao_debitos.certidao_exercicio = " & CInt(Me.TxtExercicio.Text) & " and tb_execucao_debitos.certidao_numero = " & CDec(Me.TxtCDA.Text) & ""
                            report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_contrib.mrt")
                        End If


                        ' Same DataBand1 requirement and connection swap as in Button3_Click.
                        databand = CType(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
                        sqldatasource1 = CType(databand.DataSource, StiSqlSource)
                        report.Dictionary.Databases.Clear()
                        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                        report("wid") = wid
                        report("wexercicio") = CadSis.WkExercicio
                        ' wdata1 receives the year box's text as a String, alongside wexercicio
                        ' from CadSis.WkExercicio.
                        report("wdata1") = Me.TxtExercicio.Text

                        sqldatasource1.SqlCommand = wwhere

                        ' Compile then Show, after every setting above, as in the certificate
                        ' preview.
                        report.Compile()
                        report.Show()
                    Else
                        ' Same confirmation, save dialog and name-stem derivation as the
                        ' certificate export; the worked path there applies unchanged.
                        If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                        'AQUI PARA SALVAR AQUIVO PDF
                        Dim endereco As String = "" 'nome raiz
                        Dim enderecoI As String = "" 'nome + numero certidao.pdf
                        Dim savepdf As New SaveFileDialog
                        Dim p As Integer
                        savepdf.Filter = "PDF File|*.pdf"
                        savepdf.Title = "Salvar Aquivo PDF"
                        savepdf.ShowDialog()
                        If savepdf.FileName <> "" Then
                            endereco = savepdf.FileName
                            p = InStrRev(endereco, ".")
                            p = p - 1
                            enderecoI = Mid(endereco, 1, p)

                            Dim ds As New DataSet
                            ' Same parameterized row list, matching id, year and number.
                            Dim da As New SqlClient.SqlDataAdapter("Select certidao_exercicio,certidao_numero from tb_execucao_debitos where id_execucao = @wid and tb_execucao_debitos.certidao_exercicio = @exercicio and tb_execucao_debitos.certidao_numero = @numero", CadSis.conn)
                            da.SelectCommand.Parameters.Add("@wid", SqlDbType.Int).Value = wid
                            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CInt(Me.TxtExercicio.Text)
                            da.SelectCommand.Parameters.Add("@numero", SqlDbType.Decimal).Value = CDec(Me.TxtCDA.Text)
                            da.Fill(ds)
                            ' For each row, a single query text serves both types. Its WHERE again
                            ' filters on @wid and the row's number, without the year.
                            For Each row As DataRow In ds.Tables(0).Rows
                                ''faz no loop
                                wwhere = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, " &
                                                        "tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, " &
                                                        "tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual," &
                                                        " tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, " &
                                                        "tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, " &
                                                        "tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, " &
                                                        "tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela," &
                                                        " tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, " &
                                                        "tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, " &
                                                        "tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo  " &
                                                        "FROM   tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN" &
                                                           " tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN  " &
                                                            "tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN  " &
                                                            "tb_sistemas ON " & If(retorno = "por cadastro", "tb_execucao_debitos.sistema", "tb_execucao_debitos_det.sistema") & " = tb_sistemas.codigo INNER JOIN  " &
                                                            "tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN " &
                                                            "tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID WHERE  tb_execucao.id = @wid and tb_execucao_debitos.certidao_numero = " & row("certidao_numero").ToString


                                ' The query built just above joins tb_sistemas on the header's
                                ' system for per-cadastro and on the detail row's system
                                ' otherwise, as the preview queries do.
                                Dim nreport As New StiReport
                                ' In the loop the petition template follows the type, the same
                                ' choice the preview makes.
                                If retorno = "por cadastro" Then
                                    nreport.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida.mrt")
                                Else ' Por contribuinte
                                    nreport.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_contrib.mrt")
                                End If
                                Dim ndataBand As Stimulsoft.Report.Components.StiDataBand = CType(nreport.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
                                Dim nsqldatasource1 As StiSqlSource = CType(ndataBand.DataSource, StiSqlSource)
                                nreport.Dictionary.Databases.Clear()
                                nreport.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                                ' Same three variables as the petition preview, including wdata1
                                ' as the year text.
                                nreport("wid") = wid
                                nreport("wexercicio") = CadSis.WkExercicio
                                nreport("wdata1") = Me.TxtExercicio.Text

                                nsqldatasource1.SqlCommand = wwhere

                                ' Render, export to the stem plus the number plus .pdf, then
                                ' release, as in Button3_Click's loop.
                                nreport.Render()
                                Dim nexport As New StiPdfExportService
                                nexport.ExportPdf(nreport, enderecoI & row("certidao_numero").ToString & ".pdf")
                                nreport.Reset()
                                nreport = Nothing
                                nexport = Nothing
                            Next
                            ' Shown after the loop regardless of how many rows it processed.
                            MsgBox("Geração dos Arquivos Concluída com Sucesso!")
                        Else
                            MsgBox("Operação Cancelada!")
                        End If
                    End If 'fim verificacao pdf
                End If
            End If
        Catch ex As Exception
            ' Every failure here, including conversions, a missing template or a failed export,
            ' shows this one fixed message and drops the exception text.
            MsgBox("Favor Selecionar um Registro!")
        End Try


    End Sub

    ''' <summary>
    ''' Returns the leicobranca text of the tb_indice entry for the year whose dt_exclusao is null.
    ''' With several such entries, the first row returned wins; no entry or a null column gives an
    ''' empty string. No return type is declared, so callers receive an Object holding a String. A
    ''' query error is shown in a message box and yields an empty string, so Button3_Click carries
    ''' on and the template gets an empty wmultajuros.
    ''' </summary>
    Function BuscaFundamentoMulta(ByVal exercicio As Integer)
        Try
            Dim tod As String = ""
            Dim query = "Select leicobranca " & _
                            "from tb_indice where exercicio = @exercicio and dt_exclusao is null"
            Dim ds As New DataSet
            ' Uses the shared CadSis.conn. If that connection is closed, Fill opens it for the
            ' query and closes it again afterwards.
            Dim da As New SqlClient.SqlDataAdapter(query, CadSis.conn)
            ' The Integer year is sent as a BigInt parameter, which holds the same value.
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            da.Fill(ds)

            ' The row count guards the Rows(0) access, so a year with no entry goes straight to
            ' returning the empty default.
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    ' The IsDBNull test is needed because CStr on DBNull throws.
                    If Not IsDBNull(.Item("leicobranca")) Then tod = CStr(.Item("leicobranca"))
                End With
            End If
            Return tod
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as BuscaFundamentoMulta, but for leicobranca_juros; the result becomes wjuros.
    ''' Errors show a message and return an empty string.
    ''' </summary>
    Function BuscaFundamentoJuros(ByVal exercicio As Integer)
        Try
            Dim tod As String = ""
            Dim query = "Select leicobranca_juros " & _
                            "from tb_indice where exercicio = @exercicio and dt_exclusao is null"
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter(query, CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    If Not IsDBNull(.Item("leicobranca_juros")) Then tod = CStr(.Item("leicobranca_juros"))
                End With
            End If
            Return tod
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Picks the correction text for the year from tb_referencia: among rows with a non-null,
    ''' non-empty observacao, the one with the highest mes. For example, texts in months 3 and 11
    ''' give month 11's. Unlike the other two lookups, errors return an empty string without any
    ''' message.
    ''' </summary>
    Function BuscaFundamentoCorre(ByVal exercicio As Integer)
        Try
            Dim tod As String = ""
            ' Excluding null and '' observacao means a later month with a blank note cannot
            ' displace an earlier month that has text.
            Dim query = "Select top 1 observacao " & _
                            "from tb_referencia where exercicio = @exercicio and not observacao is null and observacao <> '' order by mes desc"
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter(query, CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    ' The query already leaves out nulls, so this test only repeats that guard for
                    ' the single row.
                    If Not IsDBNull(.Item("observacao")) Then tod = CStr(.Item("observacao"))
                End With
            End If
            Return tod
        Catch ex As Exception
            Return ""

        End Try
    End Function

End Class
