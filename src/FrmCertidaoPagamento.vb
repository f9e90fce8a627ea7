''' <summary>
''' Fills the contributor and system lists when the form loads, then lets staff filter payments,
''' tick rows and save them as a certificate that is shown as a report. Every handler works through
''' the single objCertidaoPagamento instance, which holds the list and grid work between calls. The
''' contributor text box and combo keep each other in step: typing a code selects the combo item,
''' and picking an item writes its code back. Generating needs a fixed order of steps: check that
''' something is ticked, save the header to get its id, save the detail rows under that id, then
''' point the report's two SQL sources at that id and show it.
''' </summary>
Public Class FrmCertidaoPagamento

    ''' <summary>
    ''' Created once with the form and shared by every handler, so whatever it loads or marks stays
    ''' available to the later search, select-all and save calls.
    ''' </summary>
    Protected objCertidaoPagamento As New dbCertidaoPagamento

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Refresh repaints the loading picture at once, because the query below runs on the UI
        ' thread and no paint messages are handled until it returns.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' Filters are passed as the raw text of each box, so a blank box reaches ConsultaDivida as
        ' an empty string.
        objCertidaoPagamento.ConsultaDivida(
                                            TxtContribuinte.Text,
                                            CStr(CmbSistema.SelectedValue),
                                            TxtCadastro.Text,
                                            TxtCadastroFinal.Text,
                                            TxtAno.Text,
                                            TxtAnoFinal.Text,
                                            TxtMes.Text,
                                            TxtParcela.Text,
                                            TxtCodDivida.Text,
                                            TxtCodSubDivida.Text
                                           )

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

    End Sub

    ''' <summary>
    ''' Runs once: both lists are filled first, and Limpar runs after them.
    ''' </summary>
    Private Sub FrmCertidaoPagamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        objCertidaoPagamento.AlimentaContribuinte()
        objCertidaoPagamento.AlimentaSistema()
        objCertidaoPagamento.Limpar()

    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress

        Dim Key As Short
        Key = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects; setting Handled then drops that character, so
        ' only accepted keys reach the box.
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 00 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus

        ' A blank box is skipped, which also keeps CInt from failing on empty text.
        If TxtContribuinte.Text = "" Then Exit Sub

        Dim existe As String = CStr(objCertidaoPagamento.BuscaContribuinte(CInt(TxtContribuinte.Text)))

        ' An empty result from BuscaContribuinte leads to selecting the matching combo item; any
        ' other result shows the message and clears the box.
        If (existe = "") Then
            CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
        Else
            MsgBox("Contribuinte não Cadastrado!")
            TxtContribuinte.Text = ""
            TxtContribuinte.Focus()
        End If

    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged

        If TxtContribuinte.Text = "" Then
            ' Clearing the code asks the combo for value -1, so the name no longer matches a blank
            ' code.
            CmbContribuinte.SelectedValue = -1
        End If

    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged

        Try
            ' Setting the text here raises TextChanged; the empty Catch ignores any failure to
            ' convert the selected value.
            TxtContribuinte.Text = CStr(CmbContribuinte.SelectedValue)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress

        Dim Key As Short
        Key = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 00 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress

        Dim Key As Short
        Key = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 00 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress

        Dim Key As Short
        Key = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 00 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress

        Dim Key As Short
        Key = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 00 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodDivida.KeyPress

        Dim Key As Short
        Key = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 00 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress

        Dim Key As Short
        Key = Asc(e.KeyChar)
        Key = ValidaTextBox.SoNumeros(Key)
        If Key = 00 Then
            e.Handled = True
        End If

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Dim FrmCont As New FrmPesquisaContribuinte
        Dim result As DialogResult, Aux As String
        ' Opens the contributor search dialog; the code it leaves in codContrib decides the next
        ' step.
        result = FrmCont.ShowDialog()

        Aux = FrmCont.codContrib
        ' VB treats Nothing and "" as equal here, so either means no choice was made and focus
        ' returns to the code box.
        If Aux = Nothing Or Aux = "" Then
            TxtContribuinte.Focus()
        Else
            TxtContribuinte.Text = Aux
            CmbContribuinte.SelectedValue = CInt(Aux)
        End If

    End Sub

    Private Sub ch_sel_CheckedChanged(sender As Object, e As EventArgs) Handles ch_sel.CheckedChanged


    End Sub

    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click

        ' Click is raised only by the user, after Checked has already toggled, so every grid row
        ' follows the box's new state.
        objCertidaoPagamento.MarcarTodos(ch_sel.Checked)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' An empty result means no row is ticked, and the handler stops before anything is saved.
        If objCertidaoPagamento.VerificaSelecao = "" Then
            MsgBox("Nenhum registro selecionado para geração da certidão!")
            Exit Sub
        End If

        Dim idgravar As Integer = 0

        ' Gravar's result is read as the new certificate id; only a value above zero lets the
        ' detail rows and the report go ahead.
        idgravar = CInt(objCertidaoPagamento.Gravar())

        If idgravar > 0 Then

            ' Details are saved before the report is built, because both report queries select
            ' rows by this id.
            objCertidaoPagamento.GravaCertidaoPagamentoDet(idgravar)


            ''IMPRMIR CERTIDÃO''

            Dim stiRel As New Stimulsoft.Report.StiReport
            Dim sql_itens As String = ""
            Dim sql_tributos As String = ""

            stiRel.Load(wk_caminho_rel & "\rel_certidao_pagamento.mrt")
            ' The template's own connections are replaced by one named fonte_dados on rel_caminho;
            ' the data sources in the template must use that name.
            stiRel.Dictionary.Databases.Clear()

            stiRel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            ' Report shows the user as code and name joined by a dash, e.g. code 7 and name ADMIN
            ' give "7-ADMIN".
            stiRel.Dictionary.Variables.Item("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario

            Dim dtItens As Stimulsoft.Report.Components.StiDataBand = CType(stiRel.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
            ' DataBand1 must exist in the template with an SQL source, or the cast fails.
            Dim sqlItens As Stimulsoft.Report.Dictionary.StiSqlSource = CType(dtItens.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

            ' Joins the certificate header, its details, system names, the issuing user and the
            ' contributor, for this id only; idgravar is an Integer, so only digits are joined
            ' into the text.
            sql_itens = "SELECT dbo.tb_certidao_pagamento.id, dbo.tb_certidao_pagamento.ano, dbo.tb_certidao_pagamento.certidao, dbo.tb_certidao_pagamento.data_geracao, dbo.tb_certidao_pagamento.usuario, dbo.tb_certidao_pagamento_det.id_certidao, dbo.tb_certidao_pagamento_det.contribuinte, dbo.tb_certidao_pagamento_det.sistema, dbo.tb_sistemas.descricao, dbo.tb_certidao_pagamento_det.seqsistema, dbo.tb_certidao_pagamento_det.ano as ano_det, dbo.tb_certidao_pagamento_det.mes, dbo.tb_certidao_pagamento_det.parcela, dbo.tb_certidao_pagamento_det.cddivida, dbo.tb_certidao_pagamento_det.cdsubdivida, dbo.tb_certidao_pagamento_det.vencimento, dbo.tb_certidao_pagamento_det.pagamento, dbo.tb_certidao_pagamento_det.valor, dbo.tb_certidao_pagamento_det.valor_pago,dbo.tb_usuario.nome,dbo.tb_usuario.cargo,dbo.tb_usuario.documento,tb_contribuinte.nome as nome_contr ,tb_contribuinte.cpf,tb_contribuinte.cnpj FROM dbo.tb_certidao_pagamento INNER JOIN dbo.tb_certidao_pagamento_det ON dbo.tb_certidao_pagamento.id = dbo.tb_certidao_pagamento_det.id_certidao INNER JOIN dbo.tb_sistemas ON dbo.tb_certidao_pagamento_det.sistema = dbo.tb_sistemas.codigo INNER JOIN dbo.tb_usuario ON dbo.tb_certidao_pagamento.usuario = dbo.tb_usuario.id inner join tb_contribuinte on tb_certidao_pagamento_det.contribuinte=tb_contribuinte.codigo WHERE tb_certidao_pagamento.id = " & CStr(idgravar) & " ORDER BY sistema,seqsistema,ano_det,mes,parcela,cddivida,cdsubdivida"
            sqlItens.SqlCommand = sql_itens

            Dim dtItens2 As Stimulsoft.Report.Components.StiDataBand = CType(stiRel.GetComponentByName("DataBand2"), Stimulsoft.Report.Components.StiDataBand)
            Dim sqlItens2 As Stimulsoft.Report.Dictionary.StiSqlSource = CType(dtItens2.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

            ' Each detail row is matched to the financial sequence table on all seven key columns,
            ' and tribute names are taken for the same system, year and tribute.
            sql_tributos = "SELECT dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_tributos.descricao, dbo.tb_cadastro_financeiro_seq.sistema, dbo.tb_cadastro_financeiro_seq.seqsistema, dbo.tb_cadastro_financeiro_seq.ano, dbo.tb_cadastro_financeiro_seq.mes, dbo.tb_cadastro_financeiro_seq.parcela, dbo.tb_cadastro_financeiro_seq.cddivida, dbo.tb_cadastro_financeiro_seq.cdsubdivida FROM dbo.tb_cadastro_financeiro_seq INNER JOIN dbo.tb_tributos ON dbo.tb_tributos.sistema=dbo.tb_cadastro_financeiro_seq.sistema  AND dbo.tb_tributos.exercicio = dbo.tb_cadastro_financeiro_seq.ano  AND dbo.tb_tributos.tributo =dbo.tb_cadastro_financeiro_seq.tributo   INNER JOIN tb_certidao_pagamento_det ON tb_cadastro_financeiro_seq.sistema = tb_certidao_pagamento_det.sistema AND tb_cadastro_financeiro_seq.seqsistema = tb_certidao_pagamento_det.seqsistema AND tb_cadastro_financeiro_seq.ano = tb_certidao_pagamento_det.ano AND tb_cadastro_financeiro_seq.mes = tb_certidao_pagamento_det.mes AND tb_cadastro_financeiro_seq.parcela = tb_certidao_pagamento_det.parcela AND tb_cadastro_financeiro_seq.cddivida = tb_certidao_pagamento_det.cddivida AND tb_cadastro_financeiro_seq.cdsubdivida = tb_certidao_pagamento_det.cdsubdivida WHERE tb_certidao_pagamento_det.id_certidao = " & CStr(idgravar)
            sqlItens2.SqlCommand = sql_tributos

            ' The report is compiled after both SqlCommand values are set, and Show then opens it
            ' in the viewer.
            stiRel.Compile()
            stiRel.Show()

        Else
            ' Reached when Gravar returns zero or less; no detail rows are saved and no report
            ' opens.
            MsgBox("Erro na geração da Certidão!")
        End If

    End Sub

End Class
