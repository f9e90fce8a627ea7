Imports System.Data.SqlClient
''' <summary>
''' Reissues a debt certificate or its court petition from a year and certificate number typed into
''' two input boxes. Each print button resolves the pair to a certificate type and an execution id
''' through objReemissaoCertidao. It then picks a Stimulsoft template and a SQL text by that type,
''' repoints the template's data band and connection at the database, and either previews one report
''' or renders one PDF per matching row. The certificate button also fetches the fine, interest and
''' correction legal grounds for the typed year and passes them to the template as variables. The
''' buttons share only the form's controls and the CadSis paths and connection, read fresh on every
''' click, so they can be pressed in any order.
''' </summary>
Public Class FrmReemissaoCDA

    ''' <summary>
    ''' Created with the form and used by both print buttons only to turn a year and number into the
    ''' certificate type and execution id.
    ''' </summary>
    Protected objReemissaoCertidao As New dbReemissaoCDA

    ''' <summary>
    ''' Filters keystrokes in the year box. The character code goes through ValidaTextBox.SoNumeros,
    ''' and a zero result marks the key as rejected. Setting Handled keeps that key out of the box,
    ''' so with MaxLength 4 the later CInt call gets only what SoNumeros lets through.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same keystroke filter as the year box, applied to the certificate number that later goes
    ''' through CDbl.
    ''' </summary>
    Private Sub TxtCDA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCDA.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Prints or exports the certificate itself. It checks that both boxes are filled, fetches the
    ''' three legal grounds, resolves type and id, then branches on ChPDF. Unchecked builds one
    ''' report for on-screen preview; checked writes one PDF per matching certificate row. Any
    ''' exception in the flow, including a failed conversion or a missing template component, ends
    ''' in one message box with the exception text.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Try
            ' Both boxes must be non-empty; otherwise the click does nothing and shows no message.
            ' And evaluates both sides, which has no effect here because neither side changes
            ' anything.
            If TxtExercicio.Text <> "" And TxtCDA.Text <> "" Then
                Dim ArList As New ArrayList
                Dim wtipoCdaDebito As String = ""

                Dim wid As Double = 0

                ' The grounds are looked up by the typed certificate year, not by
                ' CadSis.WkExercicio. Each lookup returns an empty string when nothing is
                ' registered for that year, so the report still runs with blank legal text.
                Dim wmulta = BuscaFundamentoMulta(CInt(TxtExercicio.Text))
                Dim wjuros = BuscaFundamentoJuros(CInt(TxtExercicio.Text))

                Dim wcorrecao = BuscaFundamentoCorre(CInt(TxtExercicio.Text))

                ' Item 0 of the returned list is the certificate type text and item 1 is the
                ' execution id. An empty type is the not-found signal checked below; a list with
                ' fewer than two items throws instead and lands in the catch.
                ArList = objReemissaoCertidao.BuscaTipoWIDCertidao(CInt(TxtExercicio.Text), CDbl(TxtCDA.Text))
                wtipoCdaDebito = ArList.Item(0)
                wid = CDbl(ArList.Item(1))
                ' This check runs only after the three grounds lookups and the conversions. A pair
                ' that is not found therefore still costs those queries, and the message then ends
                ' the click with nothing printed.
                If wtipoCdaDebito = "" Then
                    MsgBox("Exercício\Certidão não Localizada!")
                    Exit Sub
                End If
                Dim TXT As String = ""
                ' Both numbers are re-rendered with the invariant culture before being spliced
                ' into the SQL text, so a decimal value never carries a comma separator. Leading
                ' zeros drop out: typing 0457 in the number box puts 457 in the WHERE clause.
                Dim wExercicioCda As String = CInt(TxtExercicio.Text).ToString(Globalization.CultureInfo.InvariantCulture)
                Dim wNumeroCda As String = CDbl(TxtCDA.Text).ToString(Globalization.CultureInfo.InvariantCulture)
                ' Unchecked means a single on-screen preview; checked switches to the batch PDF
                ' path further down.
                If ChPDF.Checked = False Then
                    Dim R1 As New Stimulsoft.Report.StiReport
                    ' "por cadastro" certificates take the header address and system from
                    ' tb_execucao_debitos. They also outer-join the administrative process and the
                    ' compromissário, a second contributor row aliased tb_compromissario, so both
                    ' are optional and come back as nulls when absent.
                    If wtipoCdaDebito = "por cadastro" Then
                        TXT = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_processo.processo_adm,tb_execucao_debitos_det.dt_atualizacao,dbo.tb_execucao_debitos.compromissario,tb_compromissario.nome as compromissario_nome,tb_compromissario.cpf as compromissario_cpf,tb_compromissario.rg as compromissario_rg,tb_execucao_debitos_det.honorarios " &
                            "FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID LEFT JOIN tb_processo ON tb_execucao_debitos.certidao_exercicio = tb_processo.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_processo.n_certidao left JOIN dbo.tb_contribuinte AS tb_compromissario ON dbo.tb_execucao_debitos.compromissario = tb_compromissario.codigo" &
                            " WHERE tb_execucao.id = @wid AND tb_execucao_debitos.certidao_exercicio = " & wExercicioCda & " and tb_execucao_debitos.certidao_numero = " & wNumeroCda

                        ' RaDetalhada picks between the detailed and the summary template.
                        ' RadioButton1 is the other option in the same group box, so exactly one
                        ' of the two is checked.
                        If RaDetalhada.Checked = True Then
                            R1.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida.mrt")
                        Else
                            R1.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_resumida.mrt")
                        End If
                    Else
                        ' The other certificate type reads address, city, state and system from
                        ' each detail row (the det_* columns) and brings in the header's city and
                        ' state through the aliases cidade1 and estado1. All these joins are
                        ' inner, so a detail row lacking a matching city, state or system does not
                        ' appear in the report.
                        TXT = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_execucao_debitos_det.endereco AS det_ende, tb_execucao_debitos_det.bairro AS det_bairro, tb_execucao_debitos_det.complemento AS det_comple, tb_execucao_debitos_det.cep AS det_cep, tb_execucao_debitos_det.setor AS det_setor, tb_execucao_debitos_det.quadra AS det_quadra, tb_execucao_debitos_det.lote AS det_lote, tb_execucao_debitos_det.razao_social, tb_cidade1.CidNome AS cidade1, tb_estado1.EstadoSigla AS estado1,tb_execucao_debitos_det.dt_atualizacao,tb_execucao_debitos_det.honorarios " &
                            "FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_estados ON tb_execucao_debitos_det.estado = tb_estados.EstadoID INNER JOIN tb_cidades ON tb_execucao_debitos_det.cidade = tb_cidades.CidadeID INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo INNER JOIN tb_cidades tb_cidade1 ON tb_execucao_debitos.cidade = tb_cidade1.CidadeID INNER JOIN tb_estados tb_estado1 ON tb_execucao_debitos.estado = tb_estado1.EstadoID" &
                            " WHERE tb_execucao.id = @wid AND tb_execucao_debitos.certidao_exercicio = " & wExercicioCda & " and tb_execucao_debitos.certidao_numero = " & wNumeroCda

                        If RaDetalhada.Checked = True Then
                            R1.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib_detalhado.mrt")
                        Else
                            R1.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib.mrt")
                        End If
                    End If
                    ' Every template must contain a data band named DataBand1 whose source is a
                    ' SQL source; otherwise the cast or the later SqlCommand assignment throws
                    ' into the catch. Its command text is overwritten below, so the query saved in
                    ' the template is not run.
                    Dim Db1 As Stimulsoft.Report.Components.StiDataBand = R1.GetComponentByName("DataBand1")
                    Dim sqlSource As Stimulsoft.Report.Dictionary.StiSqlSource = Db1.DataSource

                    ' Clearing the dictionary's databases drops the connection the template was
                    ' saved with. The single "fonte_dados" entry added next points at
                    ' CadSis.rel_caminho, so the report reads from whatever that holds at click
                    ' time.
                    R1.Dictionary.Databases.Clear()
                    R1.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

                    ' wid is the id resolved above. wexercicio is the session's working year from
                    ' CadSis, which may differ from the typed certificate year.
                    R1("wid") = wid
                    R1("wexercicio") = CadSis.WkExercicio
                    ' The three legal-ground texts fetched at the start go into template
                    ' variables; wmultajuros receives the fine grounds alone. These names must
                    ' match variables defined in all four certificate templates.
                    R1.Dictionary.Variables("wcorrecao").Value = wcorrecao
                    R1.Dictionary.Variables("wmultajuros").Value = wmulta
                    R1.Dictionary.Variables("wjuros").Value = wjuros
                    sqlSource.SqlCommand = TXT

                    ' The signature image Image2 is switched by ChAssinatura only for "por
                    ' cadastro" previews. The other type's preview keeps whatever state its
                    ' template was saved with.
                    If wtipoCdaDebito = "por cadastro" Then
                        Dim Pic2 As Stimulsoft.Report.Components.StiImage = R1.GetComponentByName("Image2")
                        If ChAssinatura.Checked = True Then
                            Pic2.Enabled = True
                        Else
                            Pic2.Enabled = False
                        End If
                    End If

                    ' Compile comes after all dictionary, variable and SQL changes, so they are in
                    ' place when Show builds and opens the preview.
                    R1.Compile()
                    R1.Show()

                Else
                    ' Answering No ends the click with no output; the warning covers the render of
                    ' each certificate row below.
                    If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    Dim wLocalSalvamento As String = ""
                    Dim wCaminhoArquivo As String = ""
                    Dim caminho As New SaveFileDialog
                    caminho.Filter = "PDF File|*.pdf"
                    caminho.Title = "Salvar Aquivo PDF"
                    ' The dialog's return value is not examined. A cancelled dialog leaves
                    ' FileName empty, which the next check treats as a cancellation.
                    caminho.ShowDialog()

                    ' An empty FileName means the dialog closed without a chosen path, which leads
                    ' to the "Operação Cancelada!" message.
                    If caminho.FileName <> "" Then
                        wLocalSalvamento = caminho.FileName
                        ' The chosen path is cut just before its last dot to form a base name,
                        ' and each certificate number plus ".pdf" is appended later. For
                        ' C:\Docs\cda.pdf, InStrRev returns 12, wpos becomes 11 and the base is
                        ' C:\Docs\cda, so certificate 457 is written to C:\Docs\cda457.pdf.
                        Dim wpos As Integer = InStrRev(wLocalSalvamento, ".")
                        wpos = wpos - 1
                        wCaminhoArquivo = Mid(wLocalSalvamento, 1, wpos)

                        Dim Ds8 As New DataSet
                        ' Lists the certificate rows of this execution that match the typed year
                        ' and number, passing all three values as parameters. Each returned row
                        ' becomes one file, so an empty result writes nothing while the success
                        ' message still shows.
                        Dim DA8 = New SqlDataAdapter("Select certidao_exercicio,certidao_numero from tb_execucao_debitos where id_execucao = @wid and tb_execucao_debitos.certidao_exercicio=@exercicio and tb_execucao_debitos.certidao_numero=@numero", CadSis.conn)
                        DA8.SelectCommand.Parameters.Add("@wid", SqlDbType.Int).Value = wid
                        DA8.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CInt(TxtExercicio.Text)
                        DA8.SelectCommand.Parameters.Add("@numero", SqlDbType.Float).Value = CDbl(TxtCDA.Text)
                        DA8.Fill(Ds8)

                        ' Each row gets its own freshly loaded report, so nothing rendered for one
                        ' number carries over to the next.
                        For Each r8 As DataRow In Ds8.Tables(0).Rows

                            If wtipoCdaDebito = "por cadastro" Then
                                ' Same "por cadastro" query as the preview, filtered on the
                                ' execution id and on the certificate number read back from the
                                ' database row rather than the typed text.
                                TXT = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros,tb_execucao_debitos_det.honorarios, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_processo.processo_adm,tb_execucao_debitos_det.dt_atualizacao,dbo.tb_execucao_debitos.compromissario,tb_compromissario.nome as compromissario_nome,tb_compromissario.cpf as compromissario_cpf,tb_compromissario.rg as compromissario_rg " &
                            "FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID LEFT JOIN tb_processo ON tb_execucao_debitos.certidao_exercicio = tb_processo.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_processo.n_certidao left JOIN dbo.tb_contribuinte AS tb_compromissario ON dbo.tb_execucao_debitos.compromissario = tb_compromissario.codigo" &
                                " WHERE tb_execucao.id = @wid and tb_execucao_debitos.certidao_numero = " & r8("certidao_numero").ToString

                            Else
                                ' Detail-address query for the other type, filtered the same way
                                ' as the branch above.
                                TXT = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros,tb_execucao_debitos_det.honorarios, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_execucao_debitos_det.endereco AS det_ende, tb_execucao_debitos_det.bairro AS det_bairro, tb_execucao_debitos_det.complemento AS det_comple, tb_execucao_debitos_det.cep AS det_cep, tb_execucao_debitos_det.setor AS det_setor, tb_execucao_debitos_det.quadra AS det_quadra, tb_execucao_debitos_det.lote AS det_lote, tb_execucao_debitos_det.razao_social, tb_cidade1.CidNome AS cidade1, tb_estado1.EstadoSigla AS estado1,tb_execucao_debitos_det.dt_atualizacao " &
                            "FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_estados ON tb_execucao_debitos_det.estado = tb_estados.EstadoID INNER JOIN tb_cidades ON tb_execucao_debitos_det.cidade = tb_cidades.CidadeID INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo INNER JOIN tb_cidades tb_cidade1 ON tb_execucao_debitos.cidade = tb_cidade1.CidadeID INNER JOIN tb_estados tb_estado1 ON tb_execucao_debitos.estado = tb_estado1.EstadoID" &
                                " WHERE tb_execucao.id = @wid and tb_execucao_debitos.certidao_numero = " & r8("certidao_numero").ToString

                            End If

                            ' Here the template depends only on the type; RaDetalhada is not
                            ' consulted. "por cadastro" uses rel_certidao_divida and the other
                            ' type uses rel_certidao_divida_contrib.
                            Dim R5 As New Stimulsoft.Report.StiReport
                            If wtipoCdaDebito = "por cadastro" Then
                                R5.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida.mrt")
                            Else
                                R5.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib.mrt")
                            End If
                            Dim Db As Stimulsoft.Report.Components.StiDataBand = R5.GetComponentByName("DataBand1")
                            Dim sqlSource8 As Stimulsoft.Report.Dictionary.StiSqlSource = Db.DataSource

                            ' Unlike the preview, the signature toggle applies to both types here.
                            ' Both export templates must therefore contain an Image2 component, or
                            ' the loop stops in the catch.
                            Dim Pic As Stimulsoft.Report.Components.StiImage = R5.GetComponentByName("Image2")
                            If ChAssinatura.Checked = True Then
                                Pic.Enabled = True
                            Else
                                Pic.Enabled = False
                            End If

                            ' Same connection replacement as the preview path, repeated per row
                            ' because each pass loads a new report.
                            R5.Dictionary.Databases.Clear()

                            R5.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                            R5("wid") = wid
                            R5("wexercicio") = CadSis.WkExercicio
                            R5.Dictionary.Variables("wcorrecao").Value = wcorrecao
                            R5.Dictionary.Variables("wmultajuros").Value = wmulta
                            R5.Dictionary.Variables("wjuros").Value = wjuros

                            sqlSource8.SqlCommand = TXT

                            ' Render builds the pages in memory without opening a window, so they
                            ' can be handed to the PDF exporter.
                            R5.Render()

                            Dim pdfExp As New Stimulsoft.Report.Export.StiPdfExportService
                            ' One file per row. The number comes from the database row's own
                            ' ToString, not from the invariant text used in the preview SQL.
                            pdfExp.ExportPdf(R5, wCaminhoArquivo & r8("certidao_numero").ToString & ".pdf")

                            ' Reset clears the rendered report before both references are dropped
                            ' for the next pass.
                            R5.Reset()
                            R5 = Nothing
                            pdfExp = Nothing
                        Next
                        ' Shown after the loop no matter how many files were written, zero
                        ' included.
                        MsgBox("Geração dos Arquivos Concluída com Sucesso!")
                    Else
                        MsgBox("Operação Cancelada!")
                    End If


                End If
            End If
        Catch EX As Exception
            ' Every failure in this handler reports the exception text followed by " - Certidão
            ' Inválida!". That covers a bad conversion, a missing template or component, and a
            ' database error alike.
            MsgBox(EX.Message & " - Certidão Inválida!")
        End Try
    End Sub


    ''' <summary>
    ''' Prints or exports the court petition for the same year and number. It follows the
    ''' certificate button's flow but fetches no legal grounds, offers no detailed or summary choice
    ''' and has no signature toggle. It also passes the typed year to the template as wdata1.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Try

            ' Blank boxes again make the click a silent no-op.
            If TxtExercicio.Text <> "" And TxtCDA.Text <> "" Then

                Dim ArList As New ArrayList
                Dim wtipoCdaDebito As String = ""

                Dim wid As Double = 0
                ' Same lookup as the certificate button: an empty type text means the pair was not
                ' found.
                ArList = objReemissaoCertidao.BuscaTipoWIDCertidao(CInt(TxtExercicio.Text), CDbl(TxtCDA.Text))
                wtipoCdaDebito = ArList.Item(0)
                wid = CDbl(ArList.Item(1))
                If wtipoCdaDebito = "" Then
                    MsgBox("Exercício\Certidão não Localizada!")
                    Exit Sub
                End If

                Dim TXT As String = ""
                ' Invariant formatting as in the certificate button; for example, 0457 becomes 457
                ' in the WHERE clause.
                Dim wExercicioCda As String = CInt(TxtExercicio.Text).ToString(Globalization.CultureInfo.InvariantCulture)
                Dim wNumeroCda As String = CDbl(TxtCDA.Text).ToString(Globalization.CultureInfo.InvariantCulture)

                If ChPDF.Checked = False Then
                    Dim R1 As New Stimulsoft.Report.StiReport
                    If wtipoCdaDebito = "por cadastro" Then
                        ' Petition query for "por cadastro" certificates: header address and
                        ' header system, no process or compromissário joins, filtered by id, year
                        ' and number.
                        TXT = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros,tb_execucao_debitos_det.honorarios, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo " &
                            "FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID" &
                            " WHERE tb_execucao.id = @wid and tb_execucao_debitos.certidao_exercicio = " & wExercicioCda & " and tb_execucao_debitos.certidao_numero = " & wNumeroCda & ""

                        R1.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida.mrt")
                    Else
                        ' Petition query for the other type. It differs only in joining
                        ' tb_sistemas on the detail row's system, so the system description
                        ' follows each detail line.
                        TXT = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros,tb_execucao_debitos_det.honorarios, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo " &
                            "FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo" &
                            " WHERE tb_execucao.id = @wid and tb_execucao_debitos.certidao_exercicio = " & wExercicioCda & " and tb_execucao_debitos.certidao_numero = " & wNumeroCda & ""


                        R1.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_contrib.mrt")
                    End If
                    Dim Db1 As Stimulsoft.Report.Components.StiDataBand = R1.GetComponentByName("DataBand1")
                    Dim sqlSource As Stimulsoft.Report.Dictionary.StiSqlSource = Db1.DataSource

                    R1.Dictionary.Databases.Clear()
                    R1.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

                    ' wdata1 receives the raw year text, not the invariant-formatted value, so a
                    ' year typed as 0023 reaches the template unchanged.
                    R1("wid") = wid
                    R1("wexercicio") = CadSis.WkExercicio
                    R1("wdata1") = TxtExercicio.Text
                    sqlSource.SqlCommand = TXT
                    R1.Compile()
                    R1.Show()

                Else

                    ' Same confirmation and cancellation flow as the certificate export.
                    If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    Dim wLocalSalvamento As String = ""
                    Dim wCaminhoArquivo As String = ""
                    Dim caminho As New SaveFileDialog
                    caminho.Filter = "PDF File|*.pdf"
                    caminho.Title = "Salvar Aquivo PDF"
                    caminho.ShowDialog()

                    ' As in the certificate export, an empty FileName means the dialog was closed
                    ' and ends in "Operação Cancelada!".
                    If caminho.FileName <> "" Then
                        wLocalSalvamento = caminho.FileName
                        ' Same base-name rule: the path is cut before its last dot, and each
                        ' certificate number plus ".pdf" is appended later.
                        Dim wpos As Integer = InStrRev(wLocalSalvamento, ".")
                        wpos = wpos - 1
                        wCaminhoArquivo = Mid(wLocalSalvamento, 1, wpos)

                        Dim Ds8 As New DataSet
                        ' Same parameterised row list as the certificate export; one PDF is
                        ' written per returned row.
                        Dim DA8 = New SqlDataAdapter("Select certidao_exercicio,certidao_numero from tb_execucao_debitos where id_execucao = @wid and tb_execucao_debitos.certidao_exercicio = @exercicio and tb_execucao_debitos.certidao_numero = @numero", CadSis.conn)
                        DA8.SelectCommand.Parameters.Add("@wid", SqlDbType.Int).Value = wid
                        DA8.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CInt(TxtExercicio.Text)
                        DA8.SelectCommand.Parameters.Add("@numero", SqlDbType.Float).Value = CDbl(TxtCDA.Text)
                        DA8.Fill(Ds8)

                        For Each r8 As DataRow In Ds8.Tables(0).Rows

                            ' In the PDF loop a single query serves both types. As in the preview,
                            ' the system is joined on the header for "por cadastro" and on the
                            ' detail row otherwise.
                            TXT = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo " &
                            "FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_sistemas ON " & If(wtipoCdaDebito = "por cadastro", "tb_execucao_debitos.sistema", "tb_execucao_debitos_det.sistema") & " = tb_sistemas.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID" &
                                " WHERE tb_execucao.id = @wid and tb_execucao_debitos.certidao_numero = " & r8("certidao_numero").ToString

                            Dim R5 As New Stimulsoft.Report.StiReport
                            ' Template choice matches the preview: rel_peticao_divida for "por
                            ' cadastro", rel_peticao_divida_contrib otherwise.
                            If wtipoCdaDebito = "por cadastro" Then
                                R5.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida.mrt")
                            Else
                                R5.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_contrib.mrt")
                            End If
                            Dim Db As Stimulsoft.Report.Components.StiDataBand = R5.GetComponentByName("DataBand1")
                            Dim sqlSource8 As Stimulsoft.Report.Dictionary.StiSqlSource = Db.DataSource


                            R5.Dictionary.Databases.Clear()

                            R5.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                            ' Same three report values as the petition preview, set again on each
                            ' row's new report.
                            R5("wid") = wid
                            R5("wexercicio") = CadSis.WkExercicio
                            R5("wdata1") = TxtExercicio.Text
                            sqlSource8.SqlCommand = TXT

                            ' Rendered in memory for export, then reset and released before the
                            ' next row.
                            R5.Render()

                            Dim pdfExp As New Stimulsoft.Report.Export.StiPdfExportService
                            pdfExp.ExportPdf(R5, wCaminhoArquivo & r8("certidao_numero").ToString & ".pdf")

                            R5.Reset()
                            R5 = Nothing
                            pdfExp = Nothing

                        Next r8

                        MsgBox("Geração dos Arquivos Concluída com Sucesso!")
                    Else
                        MsgBox("Operação Cancelada!")
                    End If

                End If
            End If

        Catch EX As Exception

            ' Any failure here shows this fixed message without the exception text, so conversion,
            ' lookup, template and database errors look alike to the user.
            MsgBox("Favor Selecionar um Registro!")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the leicobranca text from tb_indice for the given year, skipping rows that have a
    ''' dt_exclusao. The first returned row wins when several match. No row or a null column gives
    ''' an empty string. With no declared return type, the String is returned as Object.
    ''' </summary>
    Public Function BuscaFundamentoMulta(ByVal exercicio As Integer)
        Try
            Dim wfundamento As String = ""
            Dim Ds As New DataSet
            Dim DA = New SqlDataAdapter("Select leicobranca from tb_indice where exercicio = @exercicio and dt_exclusao is null", CadSis.conn)
            DA.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            DA.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim ds1 As DataRow = Ds.Tables(0).Rows(0)
                If Not IsDBNull(ds1("leicobranca")) Then
                    wfundamento = ds1("leicobranca")
                End If
            End If
            Return wfundamento
        Catch ex As Exception
            ' On a failure the exception is shown in a message box and an empty string is
            ' returned, so the certificate still prints with blank fine grounds.
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as BuscaFundamentoMulta, reading leicobranca_juros instead. It returns an empty
    ''' string when nothing is found, and a failure also shows a message box.
    ''' </summary>
    Public Function BuscaFundamentoJuros(ByVal exercicio As Integer)
        Try
            Dim wfundamento As String = ""
            Dim Ds As New DataSet
            Dim DA = New SqlDataAdapter("Select leicobranca_juros from tb_indice where exercicio = @exercicio and dt_exclusao is null", CadSis.conn)
            DA.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            DA.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim ds1 As DataRow = Ds.Tables(0).Rows(0)
                If Not IsDBNull(ds1("leicobranca_juros")) Then
                    wfundamento = ds1("leicobranca_juros")
                End If
            End If
            Return wfundamento
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Picks the correction grounds from tb_referencia: among the year's rows with a non-empty
    ''' observacao, the one with the highest mes wins. If months 1 to 12 exist but only months 3 and
    ''' 7 carry text, month 7's text is returned.
    ''' </summary>
    Public Function BuscaFundamentoCorre(ByVal exercicio As Integer)
        Try
            Dim wfundamento As String = ""
            Dim Ds As New DataSet
            Dim DA = New SqlDataAdapter("Select top 1 observacao from tb_referencia where exercicio = @exercicio and not observacao is null and observacao <> '' order by mes desc", CadSis.conn)
            DA.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            DA.Fill(Ds)
            If Ds.Tables(0).Rows.Count > 0 Then
                Dim ds1 As DataRow = Ds.Tables(0).Rows(0)
                If Not IsDBNull(ds1("observacao")) Then
                    wfundamento = ds1("observacao")
                End If
            End If
            Return wfundamento
        Catch ex As Exception
            ' Unlike the other two lookups, a failure here shows nothing and just yields an empty
            ' string.
            Return ""
        End Try
    End Function

End Class
