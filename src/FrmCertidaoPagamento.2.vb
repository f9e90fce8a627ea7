''' <summary>
''' A Windows Forms screen that gathers filters (taxpayer, system, registration and year ranges,
''' month, installment, debt and sub-debt codes) and uses them to build a payment certificate that
''' it then shows as a Stimulsoft report. Every handler works through the single
''' objCertidaoPagamento instance. Load fills the lists and clears the screen, Button1 runs the
''' query, ch_sel marks or unmarks everything, and Button3 checks the selection, saves a header and
''' its details, and shows the report for the new id. The taxpayer text box and combo box keep each
''' other in step through their change events.
''' </summary>
Public Class FrmCertidaoPagamento
    ''' <summary>
    ''' Created with the form, so the query in Button1_Click, the marking in ch_sel_Click and the
    ''' saving in Button3_Click all call the same object.
    ''' </summary>
    Protected objCertidaoPagamento As New dbCertidaoPagamento
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The query runs on the UI thread, so Refresh is what makes the loading picture paint
        ' before the blocking call starts.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ' Text fields are passed as raw strings; the system goes as the combo's SelectedValue,
        ' which can be Nothing when no item is chosen.
        objCertidaoPagamento.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text)
        ' If ConsultaDivida throws, these lines are skipped and the loading picture stays visible.
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
    End Sub
    Private Sub FrmCertidaoPagamento_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Both lists are filled before Limpar is called.
        objCertidaoPagamento.AlimentaContribuinte()
        objCertidaoPagamento.AlimentaSistema()
        objCertidaoPagamento.Limpar()
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' The key is turned into its character code and filtered by SoNumeros; a result of 0 marks
        ' the key as handled, so the character never reaches the box.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As System.Object, e As System.EventArgs) Handles TxtContribuinte.LostFocus
        ' An empty box skips the lookup, so leaving a cleared field shows no message.
        If TxtContribuinte.Text <> "" Then
            Dim Nome As String
            Nome = objCertidaoPagamento.BuscaContribuinte(TxtContribuinte.Text)
            ' The combo is selected only when BuscaContribuinte returns an empty string; any other
            ' result shows the message, clears the box and puts focus back in it.
            If Nome = "" Then
                CmbContribuinte.SelectedValue = TxtContribuinte.Text
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' Setting -1 drops the combo's selection once the code is erased, so the two controls
            ' never disagree.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Any exception from this assignment is discarded, so a selection change never shows
            ' an error; the assignment in turn raises TxtContribuinte_TextChanged.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same digit filter as TxtContribuinte_KeyPress.
    ''' </summary>
    Private Sub TxtAno_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' The search form opens modally. Its DialogResult is stored but never read, and the
        ' outcome depends only on codContrib.
        Dim objForm As New FrmPesquisaContribuinte
        Dim wdialogo As DialogResult
        wdialogo = objForm.ShowDialog()
        Select Case objForm.codContrib
            ' Nothing or an empty string means no taxpayer was picked, and focus goes back to the
            ' code box.
            Case Nothing, ""
                TxtContribuinte.Focus()
            Case Else
                TxtContribuinte.Text = objForm.codContrib
                ' Both controls are set, because setting the text alone selects nothing in the
                ' combo.
                CmbContribuinte.SelectedValue = objForm.codContrib
        End Select
    End Sub

    Private Sub ch_sel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_sel.CheckedChanged

    End Sub


    Private Sub ch_sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_sel.Click
        ' Click is raised after CheckBox has switched its state, so Checked is already the new
        ' value passed to MarcarTodos.
        objCertidaoPagamento.MarcarTodos(ch_sel.Checked)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' An empty string from VerificaSelecao is taken to mean that no rows are marked.
        If objCertidaoPagamento.VerificaSelecao = "" Then
            MsgBox("Nenhum registro selecionado para geração da certidão!")
        Else
            Dim idGravado As Integer = 0
            ' Only an id greater than zero counts as success; 0 or a negative value leads to the
            ' error message.
            idGravado = objCertidaoPagamento.Gravar
            If idGravado > 0 Then
                ' The details are saved under the new id before the report is built, because both
                ' report queries filter on that id.
                objCertidaoPagamento.GravaCertidaoPagamentoDet(idGravado)
                'Imprime
                Dim rel As New Stimulsoft.Report.StiReport
                rel.Load(wk_caminho_rel & "\rel_certidao_pagamento.mrt")
                ' Databases stored in the template are removed and replaced with one named
                ' "fonte_dados" that uses the rel_caminho connection string, so the report's SQL
                ' sources run against this connection.
                rel.Dictionary.Databases.Clear()
                rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                ' Code and name are joined with a dash, e.g. code 7 and user "operador" give
                ' "7-operador".
                rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
                Dim dbDataBand1 As Stimulsoft.Report.Components.StiDataBand
                ' The .mrt must hold bands named DataBand1 and DataBand2 whose data sources are
                ' SQL sources; otherwise the cast or the DataSource access fails.
                dbDataBand1 = CType(rel.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
                Dim sqlDataSource1 As Stimulsoft.Report.Dictionary.StiSqlSource
                sqlDataSource1 = CType(dbDataBand1.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)
                Dim strSQL As String = ""
                ' The query links the header to its details, to the system description, to the
                ' generating user and to the taxpayer. Because the joins are inner joins, a detail
                ' row with no matching system, user or taxpayer drops out of the report. Rows are
                ' ordered by system, sequence, year, month, installment, debt and sub-debt.
                strSQL = "SELECT dbo.tb_certidao_pagamento.id, dbo.tb_certidao_pagamento.ano, dbo.tb_certidao_pagamento.certidao, dbo.tb_certidao_pagamento.data_geracao, dbo.tb_certidao_pagamento.usuario, dbo.tb_certidao_pagamento_det.id_certidao, dbo.tb_certidao_pagamento_det.contribuinte, dbo.tb_certidao_pagamento_det.sistema, dbo.tb_sistemas.descricao, dbo.tb_certidao_pagamento_det.seqsistema, dbo.tb_certidao_pagamento_det.ano as ano_det, dbo.tb_certidao_pagamento_det.mes, dbo.tb_certidao_pagamento_det.parcela, dbo.tb_certidao_pagamento_det.cddivida, dbo.tb_certidao_pagamento_det.cdsubdivida, dbo.tb_certidao_pagamento_det.vencimento, dbo.tb_certidao_pagamento_det.pagamento, dbo.tb_certidao_pagamento_det.valor, dbo.tb_certidao_pagamento_det.valor_pago,dbo.tb_usuario.nome,dbo.tb_usuario.cargo,dbo.tb_usuario.documento,tb_contribuinte.nome as nome_contr ,tb_contribuinte.cpf,tb_contribuinte.cnpj FROM dbo.tb_certidao_pagamento INNER JOIN dbo.tb_certidao_pagamento_det ON dbo.tb_certidao_pagamento.id = dbo.tb_certidao_pagamento_det.id_certidao INNER JOIN dbo.tb_sistemas ON dbo.tb_certidao_pagamento_det.sistema = dbo.tb_sistemas.codigo INNER JOIN dbo.tb_usuario ON dbo.tb_certidao_pagamento.usuario = dbo.tb_usuario.id inner join tb_contribuinte on tb_certidao_pagamento_det.contribuinte=tb_contribuinte.codigo WHERE tb_certidao_pagamento.id = " & idGravado & " ORDER BY sistema,seqsistema,ano_det,mes,parcela,cddivida,cdsubdivida"
                sqlDataSource1.SqlCommand = strSQL
                Dim dbDataBand2 As Stimulsoft.Report.Components.StiDataBand
                dbDataBand2 = CType(rel.GetComponentByName("DataBand2"), Stimulsoft.Report.Components.StiDataBand)
                Dim sqlDataSource2 As Stimulsoft.Report.Dictionary.StiSqlSource
                sqlDataSource2 = CType(dbDataBand2.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)
                Dim strSQL2 As String = ""
                ' Detail rows are matched to financial sequence rows on all seven key columns, and
                ' the tax description is looked up by system, year (exercicio) and tax code.
                strSQL2 = "SELECT dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_tributos.descricao, dbo.tb_cadastro_financeiro_seq.sistema, dbo.tb_cadastro_financeiro_seq.seqsistema, dbo.tb_cadastro_financeiro_seq.ano, dbo.tb_cadastro_financeiro_seq.mes, dbo.tb_cadastro_financeiro_seq.parcela, dbo.tb_cadastro_financeiro_seq.cddivida, dbo.tb_cadastro_financeiro_seq.cdsubdivida FROM dbo.tb_cadastro_financeiro_seq INNER JOIN dbo.tb_tributos ON dbo.tb_tributos.sistema=dbo.tb_cadastro_financeiro_seq.sistema  AND dbo.tb_tributos.exercicio = dbo.tb_cadastro_financeiro_seq.ano  AND dbo.tb_tributos.tributo =dbo.tb_cadastro_financeiro_seq.tributo   INNER JOIN tb_certidao_pagamento_det ON tb_cadastro_financeiro_seq.sistema = tb_certidao_pagamento_det.sistema AND tb_cadastro_financeiro_seq.seqsistema = tb_certidao_pagamento_det.seqsistema AND tb_cadastro_financeiro_seq.ano = tb_certidao_pagamento_det.ano AND tb_cadastro_financeiro_seq.mes = tb_certidao_pagamento_det.mes AND tb_cadastro_financeiro_seq.parcela = tb_certidao_pagamento_det.parcela AND tb_cadastro_financeiro_seq.cddivida = tb_certidao_pagamento_det.cddivida AND tb_cadastro_financeiro_seq.cdsubdivida = tb_certidao_pagamento_det.cdsubdivida WHERE tb_certidao_pagamento_det.id_certidao = " & idGravado
                sqlDataSource2.SqlCommand = strSQL2
                ' Compile comes after both SqlCommand values are set so the new queries take
                ' effect, and Show then opens the preview.
                rel.Compile()
                rel.Show()
            Else
                MsgBox("Erro na geração da Certidão!")
            End If
        End If

    End Sub

End Class
