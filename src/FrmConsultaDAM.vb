' Runs a search screen for DAM records and prints reports from it. The filter fields are DAM
' number, generation date range, contributor, payment status, payment date range, TxtDivida and a
' discount flag. They feed objConsultaDAM.Consulta, which fills DtGrid, while Button4 swaps in a
' detail panel filled for the selected row. Button2 rebuilds the same filters as SQL text, puts it
' into the data band of a Stimulsoft template loaded from disk, then compiles and shows the
' report. The numeric and date boxes share one pattern: KeyPress drops keys the validator maps to
' 0 and inserts slashes after day and month, and LostFocus clears text that IsDate rejects.
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

Public Class FrmConsultaDAM
    ''' <summary>
    ''' Single data-access object used by every handler for the combo list, name lookup, grid query
    ''' and detail query; it lives as long as the form.
    ''' </summary>
    Protected objConsultaDAM As New dbConsultaDam

    Private Sub FrmConsultaDAM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The contributor list is filled first so that later code setting
        ' CmbContribuinte.SelectedValue has items to match, then Limpar runs and the cursor goes
        ' to the DAM number box.
        objConsultaDAM.AlimentaContribuinte()
        objConsultaDAM.Limpar()
        TxtDam.Focus()
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged

        ' Any exception while copying the selected value into the text box is swallowed, so a
        ' selection without a usable value leaves the text box unchanged instead of stopping the
        ' form.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' The key code goes through ValidaTextBox.SoNumeros, and a result of 0 is taken to mean
        ' the key must be suppressed by marking the event handled.
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text = "" Then Exit Sub
        ' The combo entry is selected only when BuscaContribuinte returns an empty string; any
        ' other return shows the not-registered message, clears the box and keeps focus there.
        ' CInt relies on the box holding digits only.
        Dim BuscaNome As String = objConsultaDAM.BuscaContribuinte(TxtContribuinte.Text)
        If BuscaNome = "" Then
            CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
        Else
            MsgBox("Contribuinte não Cadastrado!")
            TxtContribuinte.Text = ""
            TxtContribuinte.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        ' Clearing the code deselects the combo by setting SelectedValue to -1, keeping the two
        ' controls consistent.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' KeyPress fires before the typed character is inserted, so the length checked is the text
        ' so far. Example: with "12" in the box, typing "0" first appends "/" and then the digit
        ' lands after it, giving "12/0". At "12/05" the next digit gives "12/05/2". Backspace and
        ' rejected keys (0) are excluded so deleting or a blocked key never adds a slash.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> Keys.Back And KeyAscii <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' Placing the caret past the end moves it to the end, so the incoming character is
            ' inserted after the new slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        ' An empty box is allowed; non-empty text that IsDate (current culture) rejects is cleared
        ' and focus is returned so the user must retype.
        If TxtDataIni.Text <> "" Then
            If IsDate(TxtDataIni.Text) = False Then
                MsgBox("Data Inválida!")
                TxtDataIni.Text = ""
                TxtDataIni.Focus()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub TxtDataIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' Same slash insertion as the start date box, applied to the end date.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> Keys.Back And KeyAscii <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        ' Same rule as the start date: blank passes, an invalid date is cleared and refocused.
        If TxtDataFin.Text <> "" Then
            If IsDate(TxtDataFin.Text) = False Then
                MsgBox("Data Inválida!")
                TxtDataFin.Text = ""
                TxtDataFin.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each range must be given in full or left empty. For example, a start date with no end
        ' date shows the message and no query runs. With both empty the date filter is simply
        ' omitted.
        If TxtDataIni.Text <> "" Or TxtDataFin.Text <> "" Then
            If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
                MsgBox("Intervalo de Datas Obrigatório!")
                Exit Sub
            End If
        End If
        If TxtPagamentoIni.Text <> "" Or TxtPagamentoFin.Text <> "" Then
            If TxtPagamentoIni.Text = "" Or TxtPagamentoFin.Text = "" Then
                MsgBox("Intervalo Datas de Pagamento Obrigatório!")
                Exit Sub
            End If
        End If
        ' The raw text of every filter box and the state of the radio buttons and discount check
        ' are passed unchanged; building the query from them is left to Consulta.
        objConsultaDAM.Consulta(DtGrid, TxtDam.Text, TxtDataIni.Text, TxtDataFin.Text, TxtContribuinte.Text, rapagas.Checked, _
        ranaopagas.Checked, TxtDivida.Text, TxtPagamentoIni.Text, TxtPagamentoFin.Text, ChDesconto.Checked)

    End Sub

#Region "Methods"
    Private Sub TxtDam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDam.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


#End Region

    Private Sub TxtDam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDam.TextChanged

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim WkId As Double = 0

        ' The button text doubles as the panel state: "Detalhar DAM" opens the detail for the
        ' current row, any other text closes it. Nothing happens when the grid is empty.
        If DtGrid.Rows.Count > 0 Then
            If Button4.Text = "Detalhar DAM" Then
                ' Column 0 of the current row is read as the DAM id, and column 3 supplies the
                ' contributor shown in the caption.
                WkId = DtGrid.CurrentRow.Cells(0).Value
                objConsultaDAM.DetalhamentoDam(DtGrid1, WkId)
                Button4.Text = "Voltar"
                lbldescricao.Text = "DAM N.º " & CStr(WkId) & "    Contribuinte: " & DtGrid.CurrentRow.Cells(3).Value
                ' The detail panel is moved to a fixed position before being shown, so it covers
                ' the same area each time it opens.
                GrDetalhamento.Top = 14
                GrDetalhamento.Left = 11
                GrDetalhamento.Visible = True
            Else
                GrDetalhamento.Visible = False
                Button4.Text = "Detalhar DAM"
            End If

        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim report As StiReport = New StiReport()

        Dim Wksenha As String = ""
        ' Yes picks the detailed template and sets the "det" flag, and No picks the summary one.
        ' The flag later selects the SQL column list and whether a GROUP BY is added.
        If MsgBox("Deseja Imprimir relatório detalhado?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            report.Load(CadSis.wk_caminho_rel & "\rel_consulta_dam_detalhado.mrt")
            Wksenha = "det"
        Else
            report.Load(CadSis.wk_caminho_rel & "\rel_consulta_dam_resumido.mrt")
            Wksenha = ""
        End If


        report.Dictionary.Databases.Clear()
        ' Any connections stored in the template are discarded and replaced by one named
        ' fonte_dados built from CadSis.rel_caminho.
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        ' Report variable usuario receives the user code and name joined by a hyphen.
        report.Dictionary.Variables.Item("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        Dim band1 As StiDataBand = CType(report.GetComponentByName("DataBand1"), StiDataBand)
        Dim comando As StiSqlSource
        ' The SqlCommand of this source is overwritten below, so the query text stored in the
        ' template for DataBand1 is not used.
        comando = CType(band1.DataSource, StiSqlSource)

        Dim consulta As String = ""

        If Wksenha = "" Then
            ' The LEFT JOIN keeps DAMs with no tb_dam_baixa row, giving them a null data_pagamento
            ' for the paid or unpaid filters to test. The always-present WHERE clause lets every
            ' filter below start with " and".
            consulta = "SELECT tb_dam.id," & _
                       "tb_dam.data_geracao," & _
                       "tb_dam.contribuinte," & _
                       "tb_contribuinte.nome," & _
                       "tb_dam.vencimento_dam," & _
                       "tb_dam.valor_original," & _
                       "tb_dam.valor_correcao," & _
                       "tb_dam.valor_multa," & _
                       "tb_dam.valor_juros," & _
                       "tb_dam.valor_desconto," & _
                       "tb_dam.valor_sugerido," & _
                       "tb_dam_baixa.data_pagamento " & _
                       "FROM tb_dam inner join tb_contribuinte on tb_dam.contribuinte = tb_contribuinte.codigo " & _
                       "left join tb_dam_baixa on tb_dam.id = tb_dam_baixa.id_dam where not tb_dam.id is null"
        Else
            ' The inner join to tb_dam_detalhes leaves out DAMs that have no detail rows. Detail
            ' amounts are aliased with _det so they do not clash with the DAM-level columns of the
            ' same name.
            consulta = "SELECT tb_dam.id," & _
                       "tb_dam.data_geracao," & _
                       "tb_dam.contribuinte," & _
                       "tb_contribuinte.nome," & _
                       "tb_dam.vencimento_dam," & _
                       "tb_dam.valor_original," & _
                       "tb_dam.valor_correcao," & _
                       "tb_dam.valor_multa," & _
                       "tb_dam.valor_juros," & _
                       "tb_dam.valor_desconto," & _
                       "tb_dam.valor_sugerido," & _
                       "tb_dam_detalhes.sistema, " & _
                       "tb_dam_detalhes.seqsistema, " & _
                       "tb_dam_detalhes.ano, " & _
                       "tb_dam_detalhes.parcela, " & _
                       "tb_dam_detalhes.cddivida, " & _
                       "tb_dam_detalhes.cdsubdivida, " & _
                       "tb_dam_detalhes.valor, " & _
                       "tb_dam_detalhes.vencimento, " & _
                       "tb_dam_detalhes.valor_correcao AS valor_correcao_det, " & _
                       "tb_dam_detalhes.valor_multa AS valor_multa_det, " & _
                       "tb_dam_detalhes.valor_juros AS valor_juros_det," & _
                       "tb_dam_detalhes.valor_desconto AS valor_desconto_det, " & _
                       "tb_dam_detalhes.valor_sugerido AS valor_sugerido_det," & _
                       "tb_dam_baixa.data_pagamento " & _
                       "FROM tb_dam inner join tb_contribuinte on tb_dam.contribuinte = tb_contribuinte.codigo " & _
                       "INNER JOIN tb_dam_detalhes ON tb_dam.id = tb_dam_detalhes.id " & _
                       "left join tb_dam_baixa on tb_dam.id = tb_dam_baixa.id_dam where not tb_dam.id is null"
        End If


        If TxtDam.Text <> "" Then
            ' Val reads leading digits and stops at the first other character, e.g. "0012" becomes
            ' 12, so only a number reaches the SQL.
            consulta = consulta & " and tb_dam.id=" & CStr(Val(TxtDam.Text))
        End If

        If TxtDataIni.Text <> "" Then
            ' Only the start box is checked here. An empty or malformed end date makes
            ' DataConsulta return Nothing, which shows the message and cancels the report.
            Dim dataIni As String = DataConsulta(TxtDataIni.Text)
            Dim dataFin As String = DataConsulta(TxtDataFin.Text)
            If dataIni Is Nothing Or dataFin Is Nothing Then
                MsgBox("Data Inválida!")
                Exit Sub
            End If
            consulta = consulta & " and tb_dam.data_geracao BETWEEN " & "'" & dataIni & "' and '" & dataFin & "'"
        End If

        If TxtContribuinte.Text <> "" Then
            consulta = consulta & " and tb_dam.contribuinte = " & CStr(Val(TxtContribuinte.Text))
        End If
        ' The paid filter keeps only rows with a payment row, and the payment range is added only
        ' when both payment boxes are filled.
        If rapagas.Checked = True Then
            consulta = consulta & " and not tb_dam_baixa.data_pagamento is null"
            If TxtPagamentoIni.Text <> "" And TxtPagamentoFin.Text <> "" Then
                Dim pagIni As String = DataConsulta(TxtPagamentoIni.Text)
                Dim pagFin As String = DataConsulta(TxtPagamentoFin.Text)
                If pagIni Is Nothing Or pagFin Is Nothing Then
                    MsgBox("Data Inválida!")
                    Exit Sub
                End If
                consulta = consulta & " and tb_dam_baixa.data_pagamento BETWEEN " & "'" & pagIni & "' and '" & pagFin & "'"
            End If
        End If

        If ranaopagas.Checked = True Then
            ' Because of the LEFT JOIN, a DAM with no payment row has a null data_pagamento and
            ' counts as unpaid.
            consulta = consulta & " and tb_dam_baixa.data_pagamento is null"
        End If


        If ChDesconto.Checked = True Then
            consulta = consulta & " and tb_dam.valor_desconto > 0 "
        End If

        If Wksenha = "det" Then
            ' Every selected column appears in the GROUP BY, so the grouping only collapses rows
            ' that are identical in all of them.
            consulta = consulta & " group by tb_dam.id," & _
                      "tb_dam.data_geracao," & _
                      "tb_dam.contribuinte," & _
                      "tb_contribuinte.nome," & _
                      "tb_dam.vencimento_dam," & _
                      "tb_dam.valor_original," & _
                      "tb_dam.valor_correcao," & _
                      "tb_dam.valor_multa," & _
                      "tb_dam.valor_juros," & _
                      "tb_dam.valor_desconto," & _
                      "tb_dam.valor_sugerido," & _
                      "tb_dam_detalhes.sistema, " & _
                      "tb_dam_detalhes.seqsistema, " & _
                      "tb_dam_detalhes.ano, " & _
                      "tb_dam_detalhes.parcela, " & _
                      "tb_dam_detalhes.cddivida, " & _
                      "tb_dam_detalhes.cdsubdivida, " & _
                      "tb_dam_detalhes.valor, " & _
                      "tb_dam_detalhes.vencimento, " & _
                      "tb_dam_detalhes.valor_correcao  , " & _
                      "tb_dam_detalhes.valor_multa  , " & _
                      "tb_dam_detalhes.valor_juros  ," & _
                      "tb_dam_detalhes.valor_desconto, " & _
                      "tb_dam_detalhes.valor_sugerido  ," & _
                      "tb_dam_baixa.data_pagamento"
        End If


        ' ORDER BY must follow any GROUP BY, so it is appended after all filters and grouping.
        consulta = consulta & " order by tb_dam.id"

        ' The band's SQL is replaced before Compile, so the compiled report runs this query.
        comando.SqlCommand = consulta

        report.Compile()
        report.Show()
    End Sub

    Private Sub TxtDivida_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDivida.TextChanged

    End Sub

    Private Sub TxtDivida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDivida.LostFocus
        ' Same validation as the other date boxes: blank passes, an invalid date is cleared and
        ' refocused.
        If TxtDivida.Text <> "" Then
            If IsDate(TxtDivida.Text) = False Then
                MsgBox("Data Inválida!")
                TxtDivida.Text = ""
                TxtDivida.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TxtDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDivida.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDivida.Text) = 2 Or Len(TxtDivida.Text) = 5) And KeyAscii <> Keys.Back And KeyAscii <> 0 Then
            TxtDivida.Text = TxtDivida.Text & "/"
            TxtDivida.SelectionStart = Len(TxtDivida.Text) + 1
        End If
    End Sub

    Private Sub rapagas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rapagas.CheckedChanged
        ' CheckedChanged fires on both checking and unchecking. Every radio handler clears the
        ' payment dates, so a switch never carries a stale range into the next query. Only this
        ' one shows the payment group.
        Me.GrupoPagamento.Visible = True
        TxtPagamentoIni.Text = ""
        TxtPagamentoFin.Text = ""
    End Sub

    Private Sub ranaopagas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ranaopagas.CheckedChanged
        Me.GrupoPagamento.Visible = False
        TxtPagamentoIni.Text = ""
        TxtPagamentoFin.Text = ""
    End Sub

    Private Sub ratodas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ratodas.CheckedChanged
        ' Choosing all DAMs hides the payment range, matching Button2 where the range is applied
        ' only under the paid filter.
        Me.GrupoPagamento.Visible = False
        TxtPagamentoIni.Text = ""
        TxtPagamentoFin.Text = ""
    End Sub

    Private Sub TxtPagamentoIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPagamentoIni.TextChanged

    End Sub

    Private Sub TxtPagamentoIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPagamentoIni.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' Same slash insertion as the other date boxes, applied to the payment start date.
        If (Len(TxtPagamentoIni.Text) = 2 Or Len(TxtPagamentoIni.Text) = 5) And KeyAscii <> Keys.Back And KeyAscii <> 0 Then
            TxtPagamentoIni.Text = TxtPagamentoIni.Text & "/"
            TxtPagamentoIni.SelectionStart = Len(TxtPagamentoIni.Text) + 1
        End If
    End Sub

    Private Sub TxtPagamentoFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPagamentoFin.TextChanged

    End Sub

    Private Sub TxtPagamentoFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPagamentoFin.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' Same slash insertion, applied to the payment end date.
        If (Len(TxtPagamentoFin.Text) = 2 Or Len(TxtPagamentoFin.Text) = 5) And KeyAscii <> Keys.Back And KeyAscii <> 0 Then
            TxtPagamentoFin.Text = TxtPagamentoFin.Text & "/"
            TxtPagamentoFin.SelectionStart = Len(TxtPagamentoFin.Text) + 1
        End If
    End Sub

    Private Sub TxtPagamentoIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPagamentoIni.LostFocus
        ' Same blank-or-valid rule as the other date boxes.
        If TxtPagamentoIni.Text <> "" Then
            If IsDate(TxtPagamentoIni.Text) = False Then
                MsgBox("Data Inválida!")
                TxtPagamentoIni.Text = ""
                TxtPagamentoIni.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TxtPagamentoFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPagamentoFin.LostFocus
        If TxtPagamentoFin.Text <> "" Then
            If IsDate(TxtPagamentoFin.Text) = False Then
                MsgBox("Data Inválida!")
                TxtPagamentoFin.Text = ""
                TxtPagamentoFin.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Private Function DataConsulta(ByVal texto As String) As String
        Dim data As DateTime
        ' The parse is exact and culture-independent, unlike IsDate in the LostFocus handlers.
        ' "05/03/2024" becomes "2024-03-05", while "5/3/2024" or an empty string fails and Nothing
        ' is returned, which callers treat as an invalid date.
        If DateTime.TryParseExact(texto, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, data) Then
            Return data.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return Nothing
    End Function
End Class
