' Lets the user look up generated debt-certificate batches, inspect one batch, and print or export
' its certificates, petitions and issued-certificate lists through Stimulsoft report templates.
' Button1 fills DtGrid through objConsultaDebito, and every later action reads the current or
' selected grid row. That row supplies the batch ID, its generation date and the text in column
' 10, which chooses between the "por cadastro" and per-contributor templates and SQL. The preview
' paths load a template, point its "fonte_dados" database at CadSis.rel_caminho, set variables,
' then compile and show it. The PDF paths instead query the batch's certificates or contributors
' and render and export one file per row.
Imports System.Data.SqlClient
Imports Stimulsoft
Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Base
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Export
Imports System.Data.ConnectionState
''' <summary>
''' Nearly every handler below works from a row of DtGrid, so they either do nothing or end in a
''' caught error until a search has filled the grid and a row is current.
''' </summary>
Public Class FrmConsultaCertidaoDivida
    ''' <summary>
    ''' One data-access object per form instance, shared by the search, the detail panel, the
    ''' legal-basis lookups and the form's Load setup.
    ''' </summary>
    Protected objConsultaDebito As New dbConsultaCertidaoDivida
    ''' <summary>
    ''' Holds the grid row index that Carregar last loaded. It is a position in DtGrid, not the
    ''' value of the row's ID column.
    ''' </summary>
    Protected ID As Integer
    ''' <summary>
    ''' Builds a dd/mm/yyyy entry mask by hand. Non-digit keys are rejected, and a slash is added
    ''' once two or five characters have been typed.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Int16 = CType(Asc(e.KeyChar), Int16)
        ' The code treats a returned 0 as a rejected key. Setting Handled keeps that character out
        ' of the box.
        KeyAscii = CType(ValidaTextBox.SoNumeros(KeyAscii), Int16)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' KeyPress fires before the pressed character is inserted, so the slash goes in first.
        ' Typing "0" after "12" gives "12/0", and typing "2" after "12/03" gives "12/03/2". The
        ' test leaves out only backspace (8), so deleting back to two characters does not add a
        ' slash again.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> 8 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' Moves the caret to the end so the pending character lands after the new slash, not
            ' before it.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' An empty box is allowed so that the search can run with no date filter. Any other text must
    ''' pass IsDate under the current culture, or it is cleared and focus returns here.
    ''' </summary>
    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        If TxtDataIni.Text <> "" Then
            If Not IsDate(TxtDataIni.Text) Then
                MsgBox("Data Inválida!")
                TxtDataIni.Text = ""
                TxtDataIni.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same mask logic as TxtDataIni_KeyPress, applied to the end date.
    ''' </summary>
    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Int16 = CType(Asc(e.KeyChar), Int16)
        KeyAscii = CType(ValidaTextBox.SoNumeros(KeyAscii), Int16)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> 8 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Same rule as TxtDataIni_LostFocus: empty is accepted, and a non-date is cleared and focus is
    ''' kept here.
    ''' </summary>
    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        If TxtDataFin.Text <> "" Then
            If Not IsDate(TxtDataFin.Text) Then
                MsgBox("Data Inválida!")
                TxtDataFin.Text = ""
                TxtDataFin.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the search that fills DtGrid, and every other action depends on that grid.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The dates must be given both or neither. With only the start filled, the message shows
        ' and no query runs. With both empty, the search still runs with empty strings for the
        ' dates.
        If TxtDataIni.Text <> "" Or TxtDataFin.Text <> "" Then
            If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
                MsgBox("Intervalo de Datas Obrigatório!")
                Exit Sub
            End If
        End If

        ' Passes the raw text of the date and exercise boxes plus the selected system value. The
        ' exercise boxes are checked only for digits by their KeyPress handlers, not as a range.
        objConsultaDebito.Consulta(Me.DtGrid, Me.TxtDataIni.Text, Me.TxtDataFin.Text, Me.CmbSistema.SelectedValue, Me.TxtExercicioIni.Text, Me.TxtExercicioFin.Text)
    End Sub

    ''' <summary>
    ''' Opens the detail panel only when the grid has rows, and clears the label so an earlier
    ''' batch's text never stays when no row is selected.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        If DtGrid.Rows.Count > 0 Then
            ' Moves the detail group near the form's top-left corner before showing it.
            GrDetalhamento.Top = 1
            GrDetalhamento.Left = 3
            GrDetalhamento.Visible = True
            lbldescricao.Text = ""
            Carregar()
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected batch's detail into DtGrid1 and writes its ID and generation date into
    ''' lbldescricao.
    ''' </summary>
    Sub Carregar()
        Dim ide As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected. In that case nothing is loaded and
            ' the label stays as Button4 left it, empty.
            ide = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If ide > -1 Then
                ID = ide
                ' The first cell of the row is the key passed to the detail query, and DtGrid1 is
                ' the grid it fills.
                objConsultaDebito.DetalhamentoParcelamento(DtGrid1, DtGrid.Rows(ide).Cells(0).Value)
                ' For a row whose first two cells are 57 and its generation date, the label reads
                ' "ID: 57 Data Geração: " followed by that date.
                lbldescricao.Text = "ID: " & DtGrid.Rows(ide).Cells(0).Value & " " & "Data Geração: " & DtGrid.Rows(ide).Cells(1).Value
            End If

        Catch ex As Exception
            ' The exception is passed on to Button4_Click, which has no Try of its own.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Closes the detail panel.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GrDetalhamento.Visible = False
        ' Removing the columns leaves DtGrid1 empty, so the next Carregar starts with no columns
        ' from the previous batch.
        DtGrid1.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Prints debt certificates for the current batch. With ChPDF unchecked it previews one report
    ''' for the whole batch. With ChPDF checked it writes one PDF per certificate number.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            If DtGrid.Rows.Count > 0 Then
                Dim funda As String = ""
                ' Takes characters 7 to 10 of the generation date, which is the year when the
                ' value renders as dd/mm/yyyy. The year chooses the legal-basis texts below, and a
                ' value that does not convert to Integer throws into the Catch.
                Dim ano As Integer = Mid(DtGrid.CurrentRow.Cells("data_geracao").Value, 7, 4)
                ' Reads the third column as a count. Zero stops here with a message, before any
                ' template is loaded.
                Dim rec As Integer = DtGrid.CurrentRow.Cells(2).Value
                If rec = 0 Then
                    MsgBox("Nenhum Registro Encontrado nesta seleção!")
                    Exit Sub
                End If
                ' These are declared without a type, so they hold whatever the three lookups
                ' return for that year. They go into the report variables wcorrecao, wmultajuros
                ' and wjuros.
                Dim fundamulta, fundajuros, fundacorre
                fundamulta = objConsultaDebito.BuscaFundamentoMulta(ano)
                fundajuros = objConsultaDebito.BuscaFundamentoJuros(ano)
                fundacorre = objConsultaDebito.BuscaFundamentoCorre(ano)

                ' Unchecked ChPDF means an on-screen preview of the whole batch. Checked means a
                ' batch export to PDF files.
                If ChPDF.Checked = False Then
                    Dim report As New StiReport
                    Dim databand As Stimulsoft.Report.Components.StiDataBand


                    ' The text in column 10 selects both the SQL and the template family. Only the
                    ' exact string "por cadastro" takes this branch, and any other value falls to
                    ' the per-contributor one.
                    If DtGrid.CurrentRow.Cells(10).Value = "por cadastro" Then
                        ' Per-cadastro query. Address, city and state come from
                        ' tb_execucao_debitos, and systems join on its sistema column. LEFT JOINs
                        ' add the administrative process (only rows with a null data_extorno) and
                        ' the compromissario's name, CPF and RG. Rows are filtered by the report
                        ' variable @wid.
                        funda = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, " +
                            "tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_processo.processo_adm" +
                            ",tb_execucao_debitos_det.dt_atualizacao,dbo.tb_execucao_debitos.compromissario,tb_compromissario.nome as compromissario_nome,tb_compromissario.cpf as compromissario_cpf,tb_compromissario.rg as compromissario_rg,tb_execucao_debitos.end_correspondencia" +
                            " FROM tb_execucao INNER JOIN tb_execucao_debitos " +
                            "ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det" +
                            " ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao" +
                            " AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao" +
                            " AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao" +
                            " INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo" +
                            " INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID LEFT JOIN tb_processo ON tb_execucao_debitos.certidao_exercicio = tb_processo.ano_certidao" +
                            " AND tb_execucao_debitos.certidao_numero = tb_processo.n_certidao and tb_processo.data_extorno is null" +
                            " left JOIN dbo.tb_contribuinte AS tb_compromissario ON dbo.tb_execucao_debitos.compromissario = tb_compromissario.codigo" +
                            " WHERE tb_execucao.id = @wid"
                        ' The detailed layout has a version with taxes and one without, chosen by
                        ' ChTributos. Any other choice loads the summary template, and ChTributos
                        ' is ignored for it.
                        If Me.RaDetalhada.Checked = True Then
                            If ChTributos.Checked Then
                                report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida.mrt")
                            Else
                                report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_semtributos.mrt")
                            End If

                        Else
                            report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_resumida.mrt")
                        End If

                    Else
                        ' Per-contributor query. The detail row supplies its own address fields
                        ' (det_ende, det_bairro and so on), its city, state and system. The
                        ' header's city and state come through second joins aliased cidade1 and
                        ' estado1.
                        funda = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, " +
                            "tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, " +
                            "tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, " +
                            "tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, " +
                            "tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_execucao_debitos_det.endereco AS det_ende, tb_execucao_debitos_det.bairro AS det_bairro, tb_execucao_debitos_det.complemento AS det_comple, tb_execucao_debitos_det.cep AS det_cep, tb_execucao_debitos_det.setor AS det_setor, " +
                            "tb_execucao_debitos_det.quadra AS det_quadra, tb_execucao_debitos_det.lote AS det_lote, tb_execucao_debitos_det.razao_social, tb_cidade1.CidNome AS cidade1, tb_estado1.EstadoSigla AS estado1,tb_execucao_debitos_det.dt_atualizacao " +
                            "FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao " +
                            "AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id " +
                            "INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_estados ON tb_execucao_debitos_det.estado = tb_estados.EstadoID INNER JOIN tb_cidades ON tb_execucao_debitos_det.cidade = tb_cidades.CidadeID INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo " +
                            "INNER JOIN tb_cidades tb_cidade1 ON tb_execucao_debitos.cidade = tb_cidade1.CidadeID INNER JOIN tb_estados tb_estado1 ON tb_execucao_debitos.estado = tb_estado1.EstadoID WHERE tb_execucao.id = @wid"
                        ' ChTributos picks between the contributor templates with and without tax
                        ' columns. RaDetalhada does not matter in this branch.
                        If ChTributos.Checked Then
                            report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib_tributo.mrt")
                        Else
                            report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib.mrt")
                        End If

                    End If
                    ' Every template loaded above must contain a band named DataBand1 with a SQL
                    ' source and an image named Image2. If one is missing, the next lines raise an
                    ' exception that the Catch reports.
                    databand = report.GetComponentByName("DataBand1")
                    Dim dList As StiSqlSource = databand.DataSource
                    ' Clears the template's own connections and adds one named "fonte_dados" with
                    ' CadSis.rel_caminho as its connection string. The template's data source
                    ' finds its database by that name.
                    report.Dictionary.Databases.Clear()
                    report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                    ' The report's @wid is the grid's ID column, which is not the same as the row
                    ' index stored in the ID field. wexercicio comes from CadSis.WkExercicio.
                    report("wid") = DtGrid.CurrentRow.Cells("ID").Value
                    report("wexercicio") = CadSis.WkExercicio
                    report.Dictionary.Variables("wcorrecao").Value = fundacorre
                    report.Dictionary.Variables("wmultajuros").Value = fundamulta
                    report.Dictionary.Variables("wjuros").Value = fundajuros

                    ' Replaces the template's query with the branch's SQL. It is set before
                    ' Compile so that the compiled report runs this text.
                    dList.SqlCommand = funda
                    ' ChAssinatura decides whether the Image2 component is printed.
                    Dim imagem As StiImage = report.GetComponentByName("Image2")
                    If ChAssinatura.Checked = True Then
                        imagem.Enabled = True
                    Else
                        imagem.Enabled = False
                    End If


                    ' Compile and then Show opens the preview window for the whole batch in one
                    ' report.
                    report.Compile()
                    report.Show()
                Else
                    ' Answering No ends the click with nothing generated.
                    If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", vbYesNo) = vbNo Then
                        Exit Sub
                    End If

                    Dim fundadiretorio As String = ""
                    Dim diretorio As String = ""
                    ' The dialog is used only to get a base path. The chosen file itself is never
                    ' written.
                    Dim myFileDialog As New SaveFileDialog()
                    myFileDialog.Filter = "PDF File|*.pdf"
                    myFileDialog.Title = "Salvar Aquivo PDF"

                    myFileDialog.ShowDialog()
                    ' A cancelled dialog leaves FileName empty and shows "Operação Cancelada!".
                    If myFileDialog.FileName <> "" Then
                        fundadiretorio = myFileDialog.FileName
                        ' Cuts the name at its last dot. For "C:\out\lote.pdf" the dot is at 12,
                        ' so num becomes 11 and diretorio is "C:\out\lote". A name with no dot
                        ' gives num = -1, Mid then throws, and the Catch reports it.
                        Dim num As Integer = InStrRev(fundadiretorio, ".")
                        num = num - 1
                        diretorio = Mid(fundadiretorio, 1, num)

                        Dim data As New DataSet
                        ' Lists the batch's certificates. Each returned row becomes one PDF.
                        Dim adapter As New SqlDataAdapter("Select certidao_exercicio,certidao_numero from tb_execucao_debitos where id_execucao = @wid", CadSis.conn)
                        adapter.SelectCommand.Parameters.Add("@wid", SqlDbType.Int).Value = DtGrid.CurrentRow.Cells("ID").Value
                        adapter.Fill(data)
                        ' Column 10 is re-read on every pass, so all files from one batch use the
                        ' same query and template family.
                        For Each row As DataRow In data.Tables(0).Rows
                            If DtGrid.CurrentRow.Cells(10).Value = "por cadastro" Then
                                ' Same per-cadastro query as the preview, with one more condition:
                                ' the row's certidao_numero is appended as text, so each report
                                ' holds a single certificate.
                                funda = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha," +
                                    " tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_processo.processo_adm" +
                                    ",tb_execucao_debitos_det.dt_atualizacao,dbo.tb_execucao_debitos.compromissario,tb_compromissario.nome as compromissario_nome,tb_compromissario.cpf as compromissario_cpf,tb_compromissario.rg as compromissario_rg,tb_execucao_debitos.end_correspondencia" +
                                    " FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao" +
                                    " INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao" +
                                    " INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID" +
                                    " INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID LEFT JOIN tb_processo ON tb_execucao_debitos.certidao_exercicio = tb_processo.ano_certidao" +
                                    " AND tb_execucao_debitos.certidao_numero = tb_processo.n_certidao and tb_processo.data_extorno is null" +
                                    " left JOIN dbo.tb_contribuinte AS tb_compromissario ON dbo.tb_execucao_debitos.compromissario = tb_compromissario.codigo" +
                                    " WHERE tb_execucao.id = @wid and tb_execucao_debitos.certidao_numero = " & row("certidao_numero").ToString
                            Else
                                ' Same per-contributor query as the preview, narrowed in the same
                                ' way by the row's certificate number.
                                funda = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, " +
                                   "tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, " +
                                   "tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, " +
                                   "tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, " +
                                   "tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo, tb_execucao_debitos_det.endereco AS det_ende, tb_execucao_debitos_det.bairro AS det_bairro, tb_execucao_debitos_det.complemento AS det_comple, tb_execucao_debitos_det.cep AS det_cep, tb_execucao_debitos_det.setor AS det_setor, " +
                                   "tb_execucao_debitos_det.quadra AS det_quadra, tb_execucao_debitos_det.lote AS det_lote, tb_execucao_debitos_det.razao_social, tb_cidade1.CidNome AS cidade1, tb_estado1.EstadoSigla AS estado1,tb_execucao_debitos_det.dt_atualizacao " +
                                   "FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao " +
                                   "AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id " +
                                   "INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_estados ON tb_execucao_debitos_det.estado = tb_estados.EstadoID INNER JOIN tb_cidades ON tb_execucao_debitos_det.cidade = tb_cidades.CidadeID INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo " +
                                   "INNER JOIN tb_cidades tb_cidade1 ON tb_execucao_debitos.cidade = tb_cidade1.CidadeID INNER JOIN tb_estados tb_estado1 ON tb_execucao_debitos.estado = tb_estado1.EstadoID WHERE tb_execucao.id = @wid" +
                                   " and tb_execucao_debitos.certidao_numero = " & row("certidao_numero").ToString
                            End If

                            ' Each certificate gets a new report object, loaded from the same
                            ' template choice the preview makes.
                            Dim report As New StiReport
                            Dim databand As Stimulsoft.Report.Components.StiDataBand
                            If DtGrid.CurrentRow.Cells(10).Value = "por cadastro" Then
                                If Me.RaDetalhada.Checked = True Then
                                    If ChTributos.Checked Then
                                        report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida.mrt")
                                    Else
                                        report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_semtributos.mrt")
                                    End If

                                Else
                                    report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_resumida.mrt")
                                End If
                            Else

                                If ChTributos.Checked Then
                                    report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib_tributo.mrt")
                                Else
                                    report.Load(CadSis.wk_caminho_rel & "\rel_certidao_divida_contrib.mrt")
                                End If

                            End If



                            ' Same DataBand1 and Image2 setup as the preview, with the same need
                            ' for those components to exist in the template.
                            databand = report.GetComponentByName("DataBand1")
                            Dim dList As StiSqlSource = databand.DataSource
                            Dim imagem As StiImage = report.GetComponentByName("Image2")
                            If ChAssinatura.Checked = True Then
                                imagem.Enabled = True
                            Else
                                imagem.Enabled = False
                            End If

                            ' The connection and variables are reset on every pass because each
                            ' iteration loads a new template.
                            report.Dictionary.Databases.Clear()
                            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                            report("wid") = DtGrid.CurrentRow.Cells("ID").Value
                            report("wexercicio") = CadSis.WkExercicio
                            report.Dictionary.Variables("wcorrecao").Value = fundacorre
                            report.Dictionary.Variables("wmultajuros").Value = fundamulta
                            report.Dictionary.Variables("wjuros").Value = fundajuros
                            ' Sets the single-certificate SQL before rendering.
                            dList.SqlCommand = funda

                            ' Render builds the pages without a preview window, so the loop can
                            ' run with no user action.
                            report.Render()
                            Dim exportServices = New StiPdfExportService()
                            ' The file name is the base path plus the certificate number. With
                            ' base "C:\out\lote" and number 345, the file is "C:\out\lote345.pdf".
                            exportServices.ExportPdf(report, diretorio & row("certidao_numero").ToString & ".pdf")
                            ' Frees each report before the next pass so rendered pages do not pile
                            ' up across many certificates.
                            report.Reset()
                            report.Dispose()
                            report = Nothing
                            exportServices = Nothing


                        Next
                        ' This message appears only after the loop has finished every certificate
                        ' without an exception.
                        MsgBox("Geração dos Arquivos Concluída com Sucesso!")
                    Else
                        MsgBox("Operação Cancelada!")
                    End If


                End If
            End If
        Catch ex As Exception
            ' Any failure in the handler ends here, whether it is a missing current row, a failed
            ' conversion, a missing template component or an export error. ex.Message is appended
            ' to the prompt.
            MsgBox("Favor Selecionar um Registro! " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Prints the petition for the current batch, either as one preview or as one PDF per
    ''' certificate or per contributor. The template depends on CadSis.WkCodFirma, the text in
    ''' column 10 and, for some firm codes, column 4.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            If DtGrid.Rows.Count > 0 Then
                ' Column 2 is read as a count, as in Button3. Zero stops here before any template
                ' is loaded.
                Dim rec As Integer = DtGrid.CurrentRow.Cells(2).Value
                If rec = 0 Then
                    MsgBox("Nenhum registro encontrado nesta seleção!")
                    Exit Sub
                End If
                If ChPDF.Checked = False Then
                    Dim report As New StiReport
                    ' Firm code 16 always gets its own template. Code 22 asks whether to group by
                    ' contributor and otherwise follows column 10. Every other code follows column
                    ' 10, and code 96 also branches on column 4.
                    If CadSis.WkCodFirma = 16 Then
                        report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_syvolin.mrt")
                    Else

                        If CadSis.WkCodFirma = 22 Then
                            If MsgBox("Deseja Agrupar por contribuinte?", vbYesNo) = vbYes Then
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
                                    ' For firm 96 with a "por cadastro" row, a value of 2 in
                                    ' column 4 loads the template named rel_peticao_divida_iptu,
                                    ' and any other value loads rel_peticao_divida_outros.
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
                    ' The preview path never replaces the template's SQL. Its own query is driven
                    ' only by the variables wid, wexercicio and wdata1.
                    report.Dictionary.Databases.Clear()
                    report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                    report("wid") = Me.DtGrid.CurrentRow.Cells("ID").Value
                    report("wexercicio") = CadSis.WkExercicio
                    ' wdata1 is the year of the row's generation date, found by Year instead of
                    ' the character slicing Button3 uses.
                    report("wdata1") = Year(Me.DtGrid.CurrentRow.Cells("data_geracao").Value)

                    report.Compile()
                    report.Show()
                Else
                    ' Answering No ends the click with nothing generated.
                    If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", vbYesNo) = vbNo Then
                        Exit Sub
                    End If

                    Dim funda2 As String = ""
                    Dim diretorio As String = ""
                    Dim fundadiretorio As String = ""
                    Dim fundaum As String = ""
                    Dim fundadois As String = ""
                    Dim myFileDialog As New SaveFileDialog()
                    myFileDialog.Filter = "PDF File|*.pdf"
                    myFileDialog.Title = "Salvar Aquivo PDF"

                    myFileDialog.ShowDialog()
                    If myFileDialog.FileName <> "" Then
                        fundadiretorio = myFileDialog.FileName
                        ' Same base-path rule as Button3: everything after the last dot is
                        ' dropped, and the key value plus ".pdf" is appended for each file.
                        Dim num As Integer = InStrRev(fundadiretorio, ".")
                        num = num - 1
                        diretorio = Mid(fundadiretorio, 1, num)

                        ' The grouping question appears only for firm code 22. For every other
                        ' code funda2 stays empty, so the export goes one file per certificate.
                        If CadSis.WkCodFirma = 22 Then
                            If MsgBox("Deseja Agrupar por contribuinte?", vbYesNo) = vbYes Then
                                funda2 = "S"
                            Else
                                funda2 = ""
                            End If

                        End If

                        Dim data As New DataSet
                        ' With grouping, the loop runs over the batch's distinct contributors.
                        ' Without it, the loop runs over the batch's certificates.
                        If funda2 = "S" Then
                            fundadois = "SELECT DISTINCT tb_execucao_debitos.contribuinte" +
                            " FROM tb_execucao INNER JOIN tb_execucao_debitos ON tb_execucao.id = tb_execucao_debitos.id_execucao" +
                            " INNER JOIN tb_execucao_debitos_det ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao" +
                            " AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao INNER JOIN tb_usuario ON tb_execucao.usuario = tb_usuario.id" +
                            " INNER JOIN tb_contribuinte ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_cidades ON tb_execucao_debitos.cidade = tb_cidades.CidadeID" +
                            " INNER JOIN tb_estados ON tb_execucao_debitos.estado = tb_estados.EstadoID INNER JOIN tb_sistemas ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo WHERE tb_execucao.id = @wid"
                        Else
                            fundadois = "Select certidao_exercicio,certidao_numero from tb_execucao_debitos where id_execucao = @wid"
                        End If

                        Dim adapter As New SqlDataAdapter(fundadois, CadSis.conn)
                        ' Only this list query gets a 120-second timeout. The report queries run
                        ' through the Stimulsoft connection instead.
                        adapter.SelectCommand.CommandTimeout = 120
                        adapter.SelectCommand.Parameters.Add("@wid", SqlDbType.Int).Value = DtGrid.CurrentRow.Cells("ID").Value
                        adapter.Fill(data)
                        For Each row As DataRow In data.Tables(0).Rows
                            ' Grouped query: every certificate of one contributor in the batch,
                            ' with systems joined on the detail row's sistema. The contributor
                            ' code is appended as text.
                            If funda2 = "S" Then
                                fundaum = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, " +
                              "tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, " +
                              "tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, " +
                              "tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo" +
                              " FROM tb_execucao INNER JOIN tb_execucao_debitos" +
                              " ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det" +
                              " ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao" +
                              " AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao" +
                              " AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao" +
                              " INNER JOIN tb_usuario" +
                              " ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte" +
                              " ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_cidades" +
                              " ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados" +
                              " ON tb_execucao_debitos.estado = tb_estados.EstadoID INNER JOIN tb_sistemas" +
                              " ON tb_execucao_debitos_det.sistema = tb_sistemas.codigo WHERE tb_execucao.id = @wid" +
                              " and tb_execucao_debitos.contribuinte = " & row("contribuinte").ToString
                            Else
                                ' Ungrouped query: one certificate, with systems joined on the
                                ' header's sistema column. The certificate number is appended as
                                ' text.
                                fundaum = "SELECT tb_execucao.id, tb_execucao.data_geracao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.contribuinte, tb_contribuinte.nome, tb_execucao_debitos.sistema AS sistema_debito, tb_sistemas.descricao AS descr_sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.cpf_cnpj, tb_execucao_debitos.rg_inscrestadual, tb_execucao_debitos.endereco, tb_execucao_debitos.bairro, tb_execucao_debitos.complemento, " +
                              "tb_cidades.CidNome, tb_estados.EstadoSigla, tb_execucao_debitos.cep, tb_execucao_debitos.setor, tb_execucao_debitos.quadra, tb_execucao_debitos.lote, tb_execucao_debitos.razao_social, tb_execucao_debitos.valor_corrigido, tb_execucao_debitos_det.sistema, tb_execucao_debitos_det.seqsistema, tb_execucao_debitos_det.ano, " +
                              "tb_execucao_debitos_det.mes, tb_execucao_debitos_det.parcela, tb_execucao_debitos_det.cddivida, tb_execucao_debitos_det.cdsubdivida, tb_execucao_debitos_det.vencimento, tb_execucao_debitos_det.data_inscricao, tb_execucao_debitos_det.valor, tb_execucao_debitos_det.correcao, tb_execucao_debitos_det.multa, " +
                              "tb_execucao_debitos_det.juros, tb_execucao_debitos_det.valor_sugerido, tb_execucao_debitos_det.livro, tb_execucao_debitos_det.folha, tb_usuario.nome AS nome_usuario, tb_usuario.cargo" +
                              " FROM tb_execucao INNER JOIN tb_execucao_debitos" +
                              " ON tb_execucao.id = tb_execucao_debitos.id_execucao INNER JOIN tb_execucao_debitos_det" +
                              " ON tb_execucao_debitos.certidao_exercicio = tb_execucao_debitos_det.ano_certidao" +
                              " AND tb_execucao_debitos.certidao_numero = tb_execucao_debitos_det.numero_certidao" +
                              " AND tb_execucao_debitos.id_execucao = tb_execucao_debitos_det.id_execucao" +
                              " INNER JOIN tb_usuario" +
                              " ON tb_execucao.usuario = tb_usuario.id INNER JOIN tb_contribuinte" +
                              " ON tb_execucao_debitos.contribuinte = tb_contribuinte.codigo INNER JOIN tb_sistemas ON tb_execucao_debitos.sistema = tb_sistemas.codigo INNER JOIN tb_cidades" +
                              " ON tb_execucao_debitos.cidade = tb_cidades.CidadeID INNER JOIN tb_estados" +
                              " ON tb_execucao_debitos.estado = tb_estados.EstadoID WHERE tb_execucao.id = @wid" +
                              " and tb_execucao_debitos.certidao_numero = " & row("certidao_numero").ToString
                            End If

                            Dim report As New StiReport

                            ' The PDF branch has no case for firm code 16. Every code other than a
                            ' grouped 22 goes through the column 10 and firm-96 rules below.
                            If funda2 = "S" Then
                                report.Load(CadSis.wk_caminho_rel & "\rel_peticao_divida_AgrupContri.mrt")
                            Else

                                If DtGrid.CurrentRow.Cells(10).Value = "por cadastro" Then
                                    If CadSis.WkCodFirma = 96 Then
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
                            Dim TimeOut = 300  '5 minutes

                            Dim databand As Stimulsoft.Report.Components.StiDataBand
                            ' As in Button3, the loaded template must have DataBand1 with a SQL
                            ' source, or the next line fails into the Catch.
                            databand = report.GetComponentByName("DataBand1")
                            Dim dList As StiSqlSource = databand.DataSource

                            ' The connection and variables are set the same way as in the preview
                            ' path. The difference is that the SQL is overridden below to narrow
                            ' each file.
                            report.Dictionary.Databases.Clear()
                            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                            report("wid") = DtGrid.CurrentRow.Cells("ID").Value
                            report("wexercicio") = CadSis.WkExercicio
                            report("wdata1") = Year(Me.DtGrid.CurrentRow.Cells("data_geracao").Value)
                            ' Sets the narrowed query, so each rendered report holds one
                            ' contributor or one certificate.
                            dList.SqlCommand = fundaum


                            report.Render()
                            Dim exportServices = New StiPdfExportService()
                            ' Files are named by contributor code when grouped and by certificate
                            ' number otherwise. With base "C:\out\pet", contributor 812 becomes
                            ' "C:\out\pet812.pdf".
                            If funda2 = "S" Then
                                exportServices.ExportPdf(report, diretorio & row("contribuinte").ToString & ".pdf")
                            Else
                                exportServices.ExportPdf(report, diretorio & row("certidao_numero").ToString & ".pdf")
                            End If

                            ' Frees each report before the next key, as in Button3's export loop.
                            report.Reset()
                            report.Dispose()
                            report = Nothing
                            exportServices = Nothing


                        Next
                        MsgBox("Geração dos Arquivos Concluída com Sucesso!")
                    Else
                        MsgBox("Operação Cancelada!")
                    End If

                End If
            End If

        Catch ex As Exception
            ' Any failure shows only the exception text, without the select-a-record prompt
            ' Button3 adds.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the data object's setup calls before putting the cursor in the start-date box.
    ''' </summary>
    Private Sub FrmConsultaCertidaoDivida_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objConsultaDebito.AlimentaSistema()
        objConsultaDebito.Limpar()
        TxtDataIni.Focus()
    End Sub

    ''' <summary>
    ''' Toggles the issued-certificates panel. It opens only when the grid has rows, and focus moves
    ''' to its print button.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If GrRelExecucoes.Visible = False Then
            If DtGrid.Rows.Count > 0 Then
                GrRelExecucoes.Visible = True
                Button7.Focus()
            End If
        Else
            GrRelExecucoes.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' This runs on every change of RadioButton1, checked or unchecked, and each time it unchecks
    ''' and hides the taxes option.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        ChTributos.Checked = False
        ChTributos.Visible = False
    End Sub

    ''' <summary>
    ''' This runs on every change of RaDetalhada, checked or unchecked, and each time it checks and
    ''' shows the taxes option again.
    ''' </summary>
    Private Sub RaDetalhada_CheckedChanged(sender As Object, e As EventArgs) Handles RaDetalhada.CheckedChanged
        ChTributos.Checked = True
        ChTributos.Visible = True
    End Sub

    ''' <summary>
    ''' Prints the list of issued certificates for the current batch. RaCertidao chooses the list by
    ''' certificate or the list by contributor.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Try
            If DtGrid.Rows.Count > 0 Then
                Dim report As New StiReport
                If RaCertidao.Checked = True Then
                    report.Load(CadSis.wk_caminho_rel & "\rel_certidoes_emitidas.mrt")
                Else
                    report.Load(CadSis.wk_caminho_rel & "\rel_certidoes_emitidas_contribuinte.mrt")
                End If

                report.Dictionary.Databases.Clear()
                report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                ' The report's usuario variable is set to the user code, a hyphen and the user
                ' name, for example "7-maria".
                report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                report("wid") = Me.DtGrid.CurrentRow.Cells("ID").Value
                ' For the summary version DataBand1 is disabled, so its rows are not printed.
                ' CalcInvisible keeps them counted in totals computed from the hidden band.
                If ChRelResumido.Checked Then
                    Dim databand As Stimulsoft.Report.Components.StiDataBand
                    databand = report.GetComponentByName("DataBand1")
                    databand.CalcInvisible = True
                    databand.Enabled = False
                End If

                ' Unlike the certificate and petition paths, this preview keeps the template's own
                ' SQL and passes only wid and usuario.
                report.Compile()
                report.Show()
            End If

        Catch ex As Exception
            ' Every exception, including a missing template or component, shows the same
            ' select-a-record message.
            MsgBox("Favor selecionar um registro para impressão!")
        End Try
    End Sub

    ''' <summary>
    ''' The start exercise accepts only what the shared key check allows, and it has no date mask.
    ''' </summary>
    Private Sub TxtExercicioIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicioIni.KeyPress
        Dim KeyAscii As Int16 = CType(Asc(e.KeyChar), Int16)
        KeyAscii = CType(ValidaTextBox.SoNumeros(KeyAscii), Int16)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicioFin_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicioFin.TextChanged

    End Sub

    ''' <summary>
    ''' Same digit-only rule for the end exercise. Nothing here checks that it is not lower than the
    ''' start exercise.
    ''' </summary>
    Private Sub TxtExercicioFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicioFin.KeyPress
        Dim KeyAscii As Int16 = CType(Asc(e.KeyChar), Int16)
        KeyAscii = CType(ValidaTextBox.SoNumeros(KeyAscii), Int16)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
