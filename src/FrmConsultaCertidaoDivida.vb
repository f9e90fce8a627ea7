Imports MySql.Data.MySqlClient
Imports BlueActivity.Controls.AlphaGradientPanel
Imports System.Data.SqlClient
Imports System.IO
''' <summary>
''' Form that searches batches of debt certificates into DtGrid, opens a detail overlay for the
''' selected batch, and drives Stimulsoft templates in two ways: an on-screen preview of the whole
''' batch, or one PDF per certificate or per taxpayer. Every print handler reads the batch from
''' DtGrid.CurrentRow. Column "ID" feeds the report variable wid, column 2 holds a count that must
''' not be zero, and column 10 selects the template and SQL: "por cadastro" picks the per-cadastro
''' set and any other value picks the per-taxpayer set.
''' </summary>
Public Class FrmConsultaCertidaoDivida
    ''' <summary>
    ''' Data-access helper shared by every handler here. It fills DtGrid and DtGrid1 and returns,
    ''' for a given year, the legal-basis values for fine, interest and correction that go into the
    ''' certificate reports.
    ''' </summary>
    Protected objConsultaDebito As New dbConsultaCertidaoDivida
    ''' <summary>
    ''' Set only by Carregar, to the grid position of the selected row rather than to the batch ID
    ''' held in column 0.
    ''' </summary>
    Protected ID As Integer
    ''' <summary>
    ''' Builds a dd/mm/yyyy mask while the user types, allowing only the keys that
    ''' ValidaTextBox.SoNumeros lets through.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim I As Int16
        I = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a refused key, and its result also drives the slash test below,
        ' so the raw key code is no longer used after this line.
        I = ValidaTextBox.SoNumeros(I)
        If I = 0 Then
            e.Handled = True
        End If
        ' The slash is added before the typed character is inserted. With "12" in the box, typing
        ' 3 gives "12/3", and the second slash comes at length 5 ("12/03"). A result of 8, the
        ' backspace code, skips the slash so that deleting back past a separator does not add it
        ' again.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And I <> 8 And I <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' Puts the caret at the end so that the pending character lands after the slash just
            ' added.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub
    ''' <summary>
    ''' Any non-empty text that IsDate rejects, including a half-typed mask such as "12/0", is wiped
    ''' and focus is returned. The field is therefore either empty or a valid date by the time a
    ''' search runs.
    ''' </summary>
    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        If TxtDataIni.Text <> "" Then
            If Not IsDate(TxtDataIni.Text) Then
                MsgBox("Data Inválida!")
                TxtDataIni.Text = ""
                TxtDataIni.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same masking as the start date: digits only, with a slash added automatically at lengths 2
    ''' and 5.
    ''' </summary>
    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim I As Int16
        I = Asc(e.KeyChar)
        I = ValidaTextBox.SoNumeros(I)
        If I = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And I <> 8 And I <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the start date: invalid text is cleared and focus is kept on the field.
    ''' </summary>
    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        If TxtDataFin.Text <> "" Then
            If Not IsDate(TxtDataFin.Text) Then
                MsgBox("Data Inválida!")
                TxtDataFin.Text = ""
                TxtDataFin.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dates are all or nothing. Leaving both empty runs the search with no period, while filling
    ''' only one stops with a message. The fiscal-year bounds and the selected system are passed
    ''' exactly as they stand, so their checks belong to Consulta.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtDataIni.Text <> "" Or TxtDataFin.Text <> "" Then
            If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
                MsgBox("Intervalo de Datas Obrigatório!")
                Exit Sub
            End If
        End If
        objConsultaDebito.Consulta(DtGrid, TxtDataIni.Text, TxtDataFin.Text, CmbSistema.SelectedValue, TxtExercicioIni.Text, TxtExercicioFin.Text)
    End Sub
    ''' <summary>
    ''' Does nothing on an empty grid, so Carregar always has rows to inspect.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        If DtGrid.Rows.Count > 0 Then 
            ' The detail panel is laid out at (300,1000), outside the client area. Moving it to
            ' (3,1) lays it over the main frame, which stays underneath until Voltar hides the
            ' panel again.
            GrDetalhamento.Top = 1
            GrDetalhamento.Left = 3
            GrDetalhamento.Visible = True 
            lbldescricao.Text = ""
            Call Carregar()
        End If
    End Sub
    ''' <summary>
    ''' Public entry that loads the detail grid for the first selected row. It passes column 0, the
    ''' batch ID, to DetalhamentoParcelamento, which fills DtGrid1, and then titles the panel with
    ''' that ID and the generation date from column 1. With nothing selected, GetFirstRow returns -1
    ''' and nothing loads, so the label stays blank as Button4 left it.
    ''' </summary>
    Public Sub Carregar()
        Try
            Dim position As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If (position > -1) Then
                ID = position
                objConsultaDebito.DetalhamentoParcelamento(DtGrid1, DtGrid.Rows(position).Cells(0).Value)
                lbldescricao.Text = "ID: " & DtGrid.Rows(position).Cells(0).Value & " Data Geração: " & DtGrid.Rows(position).Cells(1).Value
            End If
        Catch ex As Exception
            ' Any failure is passed up to the caller rather than being shown here.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns from the detail overlay to the batch list.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GrDetalhamento.Visible = False
        ' Clearing the columns, not just the rows, lets the next Carregar rebuild DtGrid1 for
        ' whichever batch is picked.
        DtGrid1.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Prints the debt certificates of the current batch. When ChPDF is off, one report over the
    ''' whole batch opens in the viewer. When it is on, each certificate of the batch is rendered
    ''' and saved as its own PDF file.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            If DtGrid.Rows.Count > 0 Then
                Dim wsql12 As String = ""
                Dim wanogeracao As Integer
                ' Characters 7 to 10 of a "dd/mm/yyyy" generation date are the year, and that year
                ' selects which legal-basis values the three lookups below return.
                wanogeracao = Mid(DtGrid.CurrentRow.Cells("data_geracao").Value, 7, 4)
                ' Column 2 carries the batch's count. A zero stops here, before any template is
                ' loaded or any file is written.
                Dim wcont As Integer = DtGrid.CurrentRow.Cells(2).Value
                If wcont = 0 Then
                    MsgBox("Nenhum Registro Encontrado nesta seleção!")
                    Exit Sub
                End If
                Dim val_multa = Nothing
                Dim val_juros = Nothing
                Dim val_correcao = Nothing

                ' The three basis values are fetched once, before branching, so the preview path
                ' and the PDF path print the same values.
                val_multa = objConsultaDebito.BuscaFundamentoMulta(wanogeracao)
                val_juros = objConsultaDebito.BuscaFundamentoJuros(wanogeracao)
                val_correcao = objConsultaDebito.BuscaFundamentoCorre(wanogeracao)

                If ChPDF.Checked = False Then
                    Dim report As New Stimulsoft.Report.StiReport
                    ' "por cadastro" batches take address, city, state and system from
                    ' tb_execucao_debitos. They also add the administrative process through a LEFT
                    ' JOIN that skips rows with data_extorno set, plus the compromissário's name,
                    ' CPF and RG. Any other batch takes address, city, state and system from the
                    ' detail lines and exposes the batch-level city and state as cidade1 and
                    ' estado1.
                    If DtGrid.CurrentRow.Cells(10).Value = "por cadastro" Then
                        wsql12 = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido,tb_execucao_debitos_det.honorarios, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_processo.processo_adm,tb_execucao_debitos_det.dt_atualizacao,dbo.tb_execucao_debitos.compromissario,tb_compromissario.nome as compromissario_nome,tb_compromissario.cpf as compromissario_cpf,tb_compromissario.rg as compromissario_rg,tb_execucao_debitos.end_correspondencia FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID LEFT JOIN tb_processo ON tb_execucao_debitos.certidao_exercicio = tb_processo.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_processo.n_certidao and tb_processo.data_extorno is null left JOIN dbo.tb_contribuinte AS tb_compromissario ON dbo.tb_execucao_debitos.compromissario = tb_compromissario.codigo WHERE tb_execucao.id = @wid"
                        ' Per-cadastro template: detailed with taxes, detailed without taxes, or
                        ' summarised. ChTributos matters only when RaDetalhada is chosen.
                        If RaDetalhada.Checked = True Then
                            If ChTributos.Checked Then
                                report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida.mrt")
                            Else
                                report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_semtributos.mrt")
                            End If
                        Else
                            report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_resumida.mrt")
                        End If
                    Else
                        wsql12 = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros,tb_execucao_debitos_det.honorarios, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_execucao_debitos_det.endereco AS det_ende, tb_execucao_debitos_det.bairro AS det_bairro, tb_execucao_debitos_det.complemento AS det_comple, tb_execucao_debitos_det.cep AS det_cep, tb_execucao_debitos_det.setor AS det_setor, tb_execucao_debitos_det.quadra AS det_quadra, tb_execucao_debitos_det.lote AS det_lote, tb_execucao_debitos_det.razao_social, tb_cidade1.CidNome AS cidade1, tb_estado1.EstadoSigla AS estado1,tb_execucao_debitos_det.dt_atualizacao FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_estados ON tb_execucao_debitos_det.estado = tb_estados.EstadoID INNER JOIN tb_cidades ON tb_execucao_debitos_det.cidade = tb_cidades.CidadeID INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo INNER JOIN tb_cidades tb_cidade1 ON tb_execucao_debitos.cidade = tb_cidade1.CidadeID INNER JOIN tb_estados tb_estado1 ON tb_execucao_debitos.estado = tb_estado1.EstadoID WHERE tb_execucao.id = @wid"
                        ' Per-taxpayer template: with or without the tax breakdown. The
                        ' Detalhada/Resumida choice does not apply here.
                        If ChTributos.Checked Then
                            report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib_tributo.mrt")
                        Else
                            report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib.mrt")
                        End If
                    End If

                    Dim datasourcePrincipal As Stimulsoft.Report.Dictionary.StiSqlSource
                    ' The SQL is swapped into the source of the band named DataBand1. Every
                    ' certificate template must have a band with that name bound to an SQL source,
                    ' or the lookup below fails and the Catch reports it.
                    Dim data As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
                    datasourcePrincipal = data.DataSource

                    ' Replaces whatever connection the template was saved with by "fonte_dados" on
                    ' CadSis.rel_caminho, so every template runs against the application's
                    ' database. The name must match the one the template's sources reference.
                    report.Dictionary.Databases.Clear()
                    report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                    ' wid supplies the @wid parameter used in the WHERE clause of the SQL set
                    ' below.
                    report.Item("wid") = DtGrid.CurrentRow.Cells("ID").Value
                    report.Item("wexercicio") = CadSis.WkExercicio.ToString
                    report.Dictionary.Variables("wcorrecao").Value = val_correcao
                    report.Dictionary.Variables("wmultajuros").Value = val_multa
                    report.Dictionary.Variables("wjuros").Value = val_juros
                    Dim ass As Stimulsoft.Report.Components.StiImage
                    ' Image2 is the signature picture. Disabling it rather than removing it keeps
                    ' the layout of the template unchanged.
                    ass = report.GetComponentByName("Image2")
                    datasourcePrincipal.SqlCommand = wsql12
                    If ChAssinatura.Checked Then
                        ass.Enabled = True
                    Else
                        ass.Enabled = False
                    End If
                    ' Compile applies the changed SQL and variables before the viewer opens the
                    ' report.
                    report.Compile()
                    report.Show()
                Else
                    ' Declining here leaves without opening the save dialog.
                    If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                    Dim wdir As String = ""
                    Dim wdir1 As String = ""
                    Dim saveFile As New SaveFileDialog()
                    Dim wpos As Integer
                    saveFile.Filter = "PDF File|*.pdf"
                    saveFile.Title = "Salvar Aquivo PDF"
                    ' The dialog result is not read. An empty FileName after closing it is what
                    ' leads to "Operação Cancelada!".
                    saveFile.ShowDialog()
                    If saveFile.FileName <> "" Then
                        wdir = saveFile.FileName
                        ' The chosen path loses its extension and becomes a prefix. For
                        ' "C:\x\cert.pdf", InStrRev finds the dot at position 10, Mid keeps the
                        ' first 9 characters "C:\x\cert", and certificate 123 is then saved as
                        ' "C:\x\cert123.pdf".
                        wpos = InStrRev(wdir, ".")
                        wpos = wpos - 1
                        wdir1 = Mid(wdir, 1, wpos)
                        Dim ds As New DataSet
                        ' Lists every certificate of the batch through a parameterised query on
                        ' CadSis.conn. Each row produces one rendered report and one PDF file.
                        Dim adapter As New SqlDataAdapter("Select certidao_exercicio,certidao_numero from tb_execucao_debitos where id_execucao = @wid", CadSis.conn)
                        adapter.SelectCommand.Parameters.Add("@wid", SqlDbType.Int).Value = DtGrid.CurrentRow.Cells("ID").Value
                        adapter.Fill(ds)
                        For Each row As DataRow In ds.Tables(0).Rows
                            ' Same two SQL shapes as the preview, narrowed to a single certificate
                            ' by appending its number from the listing row.
                            If DtGrid.CurrentRow.Cells(10).Value = "por cadastro" Then
                                wsql12 = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros,tb_execucao_debitos_det.honorarios, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_processo.processo_adm,tb_execucao_debitos_det.dt_atualizacao,dbo.tb_execucao_debitos.compromissario,tb_compromissario.nome as compromissario_nome,tb_compromissario.cpf as compromissario_cpf,tb_compromissario.rg as compromissario_rg,tb_execucao_debitos.end_correspondencia FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID LEFT JOIN tb_processo ON tb_execucao_debitos.certidao_exercicio = tb_processo.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_processo.n_certidao and tb_processo.data_extorno is null left JOIN dbo.tb_contribuinte AS tb_compromissario ON dbo.tb_execucao_debitos.compromissario = tb_compromissario.codigo WHERE tb_execucao.id = @wid and tb_execucao_debitos.certidao_numero = " & row("certidao_numero").ToString
                            Else
                                wsql12 = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros,tb_execucao_debitos_det.honorarios, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_execucao_debitos_det.endereco AS det_ende, tb_execucao_debitos_det.bairro AS det_bairro, tb_execucao_debitos_det.complemento AS det_comple, tb_execucao_debitos_det.cep AS det_cep, tb_execucao_debitos_det.setor AS det_setor, tb_execucao_debitos_det.quadra AS det_quadra, tb_execucao_debitos_det.lote AS det_lote, tb_execucao_debitos_det.razao_social, tb_cidade1.CidNome AS cidade1, tb_estado1.EstadoSigla AS estado1,tb_execucao_debitos_det.dt_atualizacao FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_estados ON tb_execucao_debitos_det.estado = tb_estados.EstadoID INNER JOIN tb_cidades ON tb_execucao_debitos_det.cidade = tb_cidades.CidadeID INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo INNER JOIN tb_cidades tb_cidade1 ON tb_execucao_debitos.cidade = tb_cidade1.CidadeID INNER JOIN tb_estados tb_estado1 ON tb_execucao_debitos.estado = tb_estado1.EstadoID WHERE tb_execucao.id = @wid and tb_execucao_debitos.certidao_numero = " & row("certidao_numero").ToString
                            End If

                            ' A fresh report is built for each certificate, using the same
                            ' template choice as the preview, so no state carries over from one
                            ' file to the next.
                            Dim rep As New Stimulsoft.Report.StiReport
                            If DtGrid.CurrentRow.Cells(10).Value = "por cadastro" Then
                                If RaDetalhada.Checked = True Then
                                    If ChTributos.Checked Then
                                        rep.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida.mrt")
                                    Else
                                        rep.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_semtributos.mrt")
                                    End If
                                Else
                                    rep.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_resumida.mrt")
                                End If
                            Else
                                If ChTributos.Checked Then
                                    rep.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib_tributo.mrt")
                                Else
                                    rep.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib.mrt")
                                End If
                            End If


                            Dim datasourcePrincipal As Stimulsoft.Report.Dictionary.StiSqlSource
                            Dim data As Stimulsoft.Report.Components.StiDataBand = rep.GetComponentByName("DataBand1")
                            datasourcePrincipal = data.DataSource
                            Dim ass As Stimulsoft.Report.Components.StiImage

                            ass = rep.GetComponentByName("Image2")

                            If ChAssinatura.Checked Then
                                ass.Enabled = True
                            Else
                                ass.Enabled = False
                            End If
                            ' Connection and variables are set per report, just as in the preview,
                            ' because each pass builds a new StiReport.
                            rep.Dictionary.Databases.Clear()
                            rep.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                            rep.Item("wid") = DtGrid.CurrentRow.Cells("ID").Value
                            rep.Item("wexercicio") = CadSis.WkExercicio.ToString
                            rep.Dictionary.Variables("wcorrecao").Value = val_correcao
                            rep.Dictionary.Variables("wmultajuros").Value = val_multa
                            rep.Dictionary.Variables("wjuros").Value = val_juros
                            datasourcePrincipal.SqlCommand = wsql12
                            ' Render produces the pages without opening a viewer, which the PDF
                            ' export below needs.
                            rep.Render()
                            Dim service As New Stimulsoft.Report.Export.StiPdfExportService
                            service.ExportPdf(rep, wdir1 & row("certidao_numero").ToString & ".pdf")
                            ' Resetting and disposing on every pass releases the rendered pages
                            ' before the next certificate, so memory does not build up across a
                            ' large batch.
                            rep.Reset()
                            rep.Dispose()
                            rep = Nothing
                            service = Nothing
                        Next

                        ' Shown only after the loop completes. An exception part-way leaves
                        ' earlier files written and jumps to the Catch.
                        MsgBox("Geração dos Arquivos Concluída com Sucesso!")
                    Else
                        MsgBox("Operação Cancelada!")
                    End If

                End If
            End If
        Catch ex As Exception
            ' Every failure in this handler, whether a missing template, a query error or no
            ' current row, shows up under this selection message, with the exception text added.
            MsgBox("Favor Selecionar um Registro! " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the court petitions of the current batch. The template depends on CadSis.WkCodFirma:
    ''' code 16 has its own template, code 22 offers grouping by taxpayer, and every other code goes
    ''' by column 10, with code 96 split further on column 4.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            If DtGrid.Rows.Count > 0 Then
                Dim wcont As Integer
                wcont = DtGrid.CurrentRow.Cells(2).Value
                If wcont = 0 Then
                    MsgBox("Nenhum registro encontrado nesta seleção!")
                    Exit Sub
                End If
                If ChPDF.Checked = False Then
                    Dim report As New Stimulsoft.Report.StiReport
                    If CadSis.WkCodFirma = 16 Then
                        report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_syvolin.mrt")
                    Else
                        If CadSis.WkCodFirma = 22 Then
                            If MsgBox("Deseja Agrupar por contribuinte?", vbYesNo) = MsgBoxResult.Yes Then
                                report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_AgrupContri.mrt")
                            Else
                                If DtGrid.CurrentRow.Cells(10).Value = "por cadastro" Then
                                    report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida.mrt")
                                Else
                                    report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_contrib.mrt")
                                End If
                            End If
                        Else
                            If DtGrid.CurrentRow.Cells(10).Value = "por cadastro" Then
                                If CadSis.WkCodFirma = 96 Then
                                    ' For code 96 "por cadastro" batches, column 4 equal to 2
                                    ' picks the template named rel_peticao_divida_iptu, and any
                                    ' other value picks rel_peticao_divida_outros.
                                    If DtGrid.CurrentRow.Cells(4).Value = 2 Then
                                        report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_iptu.mrt")
                                    Else
                                        report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_outros.mrt")
                                    End If
                                Else
                                    report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida.mrt")
                                End If
                            Else
                                report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_contrib.mrt")
                            End If
                        End If
                    End If
                    ' Unlike the certificate preview, this keeps each template's own SQL and sets
                    ' only the connection and the variables wid, wexercicio and wdata1.
                    report.Dictionary.Databases.Clear()
                    report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                    report.Item("wid") = DtGrid.CurrentRow.Cells("ID").Value
                    report.Item("wexercicio") = CadSis.WkExercicio.ToString
                    ' wdata1 is the calendar year of the batch's generation date, taken with Year
                    ' instead of slicing the text as the certificate handler does.
                    report.Item("wdata1") = Year(DtGrid.CurrentRow.Cells("data_geracao").Value)
                    report.Compile()
                    report.Show()
                Else
                    If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                    Dim wsql As String = ""
                    Dim wsql1 As String = ""
                    Dim wdir As String = ""
                    Dim wdir1 As String = ""
                    Dim wopcao As String = ""
                    Dim saveFile As New SaveFileDialog()
                    Dim wpos As Integer
                    saveFile.Filter = "PDF File|*.pdf"
                    saveFile.Title = "Salvar Aquivo PDF"
                    saveFile.ShowDialog()
                    If saveFile.FileName <> "" Then
                        wdir = saveFile.FileName
                        wpos = InStrRev(wdir, ".")
                        wpos = wpos - 1
                        ' Same prefix rule as the certificate export: the path up to its last dot,
                        ' with the key and ".pdf" appended for each file.
                        wdir1 = Mid(wdir, 1, wpos)
                        ' The grouping question is asked only for code 22. Every other code leaves
                        ' wopcao empty and gets one file per certificate.
                        If CadSis.WkCodFirma = 22 Then
                            If MsgBox("Deseja Agrupar por contribuinte?", vbYesNo) = MsgBoxResult.Yes Then
                                wopcao = "S"
                            Else                         
                                wopcao = ""
                            End If
                        End If
                        Dim ds As New DataSet
                        If wopcao = "S" Then
                            ' With grouping, the loop goes over the distinct taxpayers of the
                            ' batch instead of its certificates. The inner joins match the
                            ' per-taxpayer SQL below, so only taxpayers whose certificates have
                            ' detail lines are listed.
                            wsql1 = "SELECT DISTINCT tb_execucao_debitos.contribuinte FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo WHERE tb_execucao.id = @wid"
                        Else
                            wsql1 = "Select certidao_exercicio,certidao_numero from tb_execucao_debitos where id_execucao = @wid"
                        End If
                        Dim adapter As New SqlDataAdapter(wsql1, CadSis.conn)
                        ' Allows the listing query up to 120 seconds before the adapter gives up.
                        adapter.SelectCommand.CommandTimeout = 120
                        adapter.SelectCommand.Parameters.Add("@wid", SqlDbType.Int).Value = DtGrid.CurrentRow.Cells("ID").Value
                        adapter.Fill(ds)
                        For Each row As DataRow In ds.Tables(0).Rows
                            If wopcao = "S" Then
                                ' One taxpayer's certificates across the whole batch go into a
                                ' single report, filtered by the code appended from the listing
                                ' row.
                                wsql = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo WHERE tb_execucao.id = @wid and tb_execucao_debitos.contribuinte = " & row("contribuinte").ToString

                            Else
                                ' Per-certificate petition data, filtered by the certificate
                                ' number appended from the listing row.
                                wsql = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID WHERE tb_execucao.id = @wid and tb_execucao_debitos.certidao_numero = " & row("certidao_numero").ToString
                            End If
                            Dim rep As New Stimulsoft.Report.StiReport
                            ' Grouped output always uses the AgrupContri template. The ungrouped
                            ' branch repeats the column 10 and code 96 choice made for the
                            ' preview.
                            If wopcao = "S" Then
                                rep.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_AgrupContri.mrt")
                            Else
                                If DtGrid.CurrentRow.Cells(10).Value = "por cadastro" Then
                                    If CadSis.WkCodFirma = 96 Then
                                        If DtGrid.CurrentRow.Cells(4).Value = 2 Then
                                            rep.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_iptu.mrt")
                                        Else
                                            rep.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_outros.mrt")
                                        End If
                                    Else
                                        rep.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida.mrt")
                                    End If
                                Else
                                    rep.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_contrib.mrt")
                                End If
                            End If


                            Dim datasourcePrincipal As Stimulsoft.Report.Dictionary.StiSqlSource
                            Dim data As Stimulsoft.Report.Components.StiDataBand = rep.GetComponentByName("DataBand1")
                            datasourcePrincipal = data.DataSource
                            rep.Dictionary.Databases.Clear()
                            rep.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                            rep.Item("wid") = DtGrid.CurrentRow.Cells("ID").Value
                            rep.Item("wexercicio") = CadSis.WkExercicio.ToString
                            rep.Item("wdata1") = Year(DtGrid.CurrentRow.Cells("data_geracao").Value)
                            ' The template's SQL is replaced here, whereas in the preview it was
                            ' left as stored, so this SQL must return the columns the template
                            ' binds to.
                            datasourcePrincipal.SqlCommand = wsql
                            rep.Render()
                            Dim service As New Stimulsoft.Report.Export.StiPdfExportService
                            ' Files are named after the taxpayer code when grouped and after the
                            ' certificate number otherwise. Taxpayer 45 under prefix "C:\x\pet"
                            ' becomes "C:\x\pet45.pdf".
                            If wopcao = "S" Then
                                service.ExportPdf(rep, wdir1 & row("contribuinte").ToString & ".pdf")
                            Else
                                service.ExportPdf(rep, wdir1 & row("certidao_numero").ToString & ".pdf")
                            End If
                            ' Released on every pass, as in the certificate export, to keep memory
                            ' flat across the batch.
                            rep.Reset()
                            rep.Dispose()
                            rep = Nothing
                            service = Nothing
                        Next

                        MsgBox("Geração dos Arquivos Concluída com Sucesso!")
                    Else
                        MsgBox("Operação Cancelada!")
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure in the petition flow shows only the exception text.
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the helper's AlimentaSistema and Limpar before the first search, then puts the cursor
    ''' in the start date.
    ''' </summary>
    Private Sub FrmConsultaCertidaoDivida_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call objConsultaDebito.AlimentaSistema()
        Call objConsultaDebito.Limpar()
        TxtDataIni.Focus()
    End Sub

    ''' <summary>
    ''' Toggles the options panel for the batch report. It opens only when the grid has rows, and
    ''' closes whenever it is showing.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If GrRelExecucoes.Visible = False Then
            If DtGrid.Rows.Count > 0 Then
                GrRelExecucoes.Visible = True
                ' Focuses Imprimir so that Enter prints straight away with the default options.
                Button7.Focus()
            End If
        Else
            GrRelExecucoes.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Resumida certificates have no tax breakdown, so the option is cleared and hidden.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ChTributos.Checked = False
        ChTributos.Visible = False
    End Sub

    ''' <summary>
    ''' Detalhada brings the tax option back, checked by default.
    ''' </summary>
    Private Sub RaDetalhada_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RaDetalhada.CheckedChanged
        ChTributos.Checked = True
        ChTributos.Visible = True

    End Sub

    ''' <summary>
    ''' Prints the report of certificates issued in the current batch, ordered by certificate number
    ''' or by taxpayer as GroupBox6 selects.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            If DtGrid.Rows.Count > 0 Then
                Dim report As New Stimulsoft.Report.StiReport
                If RaCertidao.Checked Then
                    report.Load(CadSis.wk_caminho_rel & "\rel_certidoes_emitidas.mrt")
                Else
                    report.Load(CadSis.wk_caminho_rel & "\rel_certidoes_emitidas_contribuinte.mrt")
                End If
                ' Same connection swap as the other reports. The template's SQL is kept, and only
                ' wid and usuario are set.
                report.Dictionary.Databases.Clear()
                report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                ' Shown in the report as the user's code and name joined by a dash.
                report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                report.Item("wid") = DtGrid.CurrentRow.Cells("ID").Value
                ' The summary mode turns off the detail band DataBand1 so that per-certificate
                ' rows do not print. CalcInvisible makes aggregates still count that hidden band,
                ' so the totals match the full report.
                If ChRelResumido.Checked Then
                    Dim data As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
                    data.CalcInvisible = True
                    data.Enabled = False
                End If
                report.Compile()
                report.Show()
            End If
        Catch ex As Exception
            ' Every failure here, a missing template included, is shown as a request to select a
            ' record.
            MsgBox("Favor selecionar um registro para impressão!")
        End Try      
    End Sub

    ''' <summary>
    ''' Fiscal-year fields accept digits only and get no mask, unlike the date fields.
    ''' </summary>
    Private Sub TxtExercicioIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicioIni.KeyPress
        Dim I As Int16
        I = Asc(e.KeyChar)
        I = ValidaTextBox.SoNumeros(I)
        If I = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicioFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtExercicioFin.TextChanged
    End Sub

    ''' <summary>
    ''' Same digit filter as the initial year.
    ''' </summary>
    Private Sub TxtExercicioFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicioFin.KeyPress
        Dim I As Int16
        I = Asc(e.KeyChar)
        I = ValidaTextBox.SoNumeros(I)
        If I = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
