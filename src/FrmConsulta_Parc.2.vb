' A Windows Forms screen for querying a taxpayer's installment debts, where every lookup, grid
' fill and report record is delegated to the single dbConsulta_Parc instance in objConsulta_Parc.
' The taxpayer code box and the taxpayer combo keep each other in sync through their change
' events. Button1 runs the query with the filter boxes, the paid/open radios, the update flags and
' a due date. Button4 toggles a detail panel for the current grid row. Button3 records an extract
' and opens a Stimulsoft report built from it. On load, a value in TxtConsulta preselects the
' system and the "to receive" options and looks up the taxpayer from the cadastro.
Imports MySql.Data
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report.Export
Imports Stimulsoft.Report

Public Class FrmConsulta_Parc
    ''' <summary>
    ''' Every handler calls into this one instance, so anything it keeps stays alive for as long as
    ''' the form does.
    ''' </summary>
    Protected objConsulta_Parc As New dbConsulta_Parc

    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' The key is reduced to its character code, and SoNumeros returns 0 for characters it
        ' rejects. Setting Handled then drops the keystroke. The other KeyPress handlers below
        ' repeat this pattern.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros((KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If Not TxtContribuinte.Text = "" Then
            Dim res As String
            ' BuscaContribuinte signals success with an empty string; any other text means the
            ' code was not found, so the box is cleared and focus is returned to it.
            res = objConsulta_Parc.BuscaContribuinte(TxtContribuinte.Text)
            If res = "" Then
                ' Selecting the combo item raises its change events, which write the selected
                ' value back into TxtContribuinte.
                CmbContribuinte.SelectedValue = TxtContribuinte.Text
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' An empty code deselects the combo so the two controls never show different
            ' taxpayers.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Pressing Delete in the combo clears both the selection and the mirrored code box.
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Any exception from copying the selected value is ignored, and the text box keeps its
            ' previous content.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros((KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros((KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros((KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros((KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros((KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros((KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The loading image is shown and repainted at once because the query below runs on the UI
        ' thread and blocks painting until it returns.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ' CDate throws for vencimento text it cannot parse. The seventh argument is a fixed 0, not
        ' a value read from a text box.
        objConsulta_Parc.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, 0, TxtCodSubDivida.Text, RaTodos.Checked, RaPago.Checked, RaReceber.Checked, CDate(TxtVencimento.Text), ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked)
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
    End Sub

    Private Sub CmbSistema_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub RaReceber_CheckedChanged(sender As Object, e As System.EventArgs) Handles RaReceber.CheckedChanged
        ' Only the "to receive" option enables the correction/fine/interest group. Button3
        ' likewise writes the "atualizado" report variable only in that case.
        GroupAtualiza.Enabled = True
        LblDebito.Text = "Débitos em Aberto"
    End Sub

    Private Sub RaPago_CheckedChanged(sender As Object, e As System.EventArgs) Handles RaPago.CheckedChanged
        GroupAtualiza.Enabled = False
        LblDebito.Text = "Débitos Pagos"
    End Sub

    Private Sub RaTodos_CheckedChanged(sender As Object, e As System.EventArgs) Handles RaTodos.CheckedChanged
        GroupAtualiza.Enabled = False
        LblDebito.Text = "Débitos em Aberto/Pagos"
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Limpar resets the form data, and the detail panel is hidden so it does not show a row
        ' from the previous query.
        objConsulta_Parc.Limpar()
        PainelDetalhar.Visible = False
        TxtContribuinte.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Clicking this button alternates between two states: the first click loads and shows
        ' details for the current row, and the next click hides them.
        If PainelDetalhar.Visible = False Then
            If GridItens.Rows.Count > 0 Then
                ' The row's key columns are converted implicitly, with cadastro read as Double and
                ' the rest as Integer, and then passed on to AlimentaDetalhes.
                Dim sistema As Integer = GridItens.CurrentRow.Cells("sistema").Value
                Dim cadastro As Double = GridItens.CurrentRow.Cells("cadastro").Value
                Dim ano As Integer = GridItens.CurrentRow.Cells("ano").Value
                Dim mes As Integer = GridItens.CurrentRow.Cells("mes").Value
                Dim parcela As Integer = GridItens.CurrentRow.Cells("parcela").Value
                Dim cddivida As Integer = GridItens.CurrentRow.Cells("cddivida").Value
                Dim cdsubdivida As Integer = GridItens.CurrentRow.Cells("cdsubdivida").Value

                objConsulta_Parc.AlimentaDetalhes(sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida)
                PainelDetalhar.Visible = True
            End If
        Else
            PainelDetalhar.Visible = False
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim cod_gera As String = ""
        Dim correc As String = ""
        Dim multa As String = ""
        Dim juros As String = ""

        If GridItens.Rows.Count > 0 Then
            ' DeletaDados receives the user code before GravaExtrato runs. GravaExtrato returns a
            ' generation code as text, or the literal "Erro" on failure.
            objConsulta_Parc.DeletaDados(CadSis.WkCodUsuario)
            cod_gera = objConsulta_Parc.GravaExtrato(CDate(TxtVencimento.Text))

            If cod_gera <> "Erro" Then
                Dim objReport = New StiReport
                objReport.Load(CadSis.wk_caminho_rel & "\rel_consulta_geral.mrt")

                ' The report's stored connections are replaced by a single "fonte_dados" source
                ' built from CadSis.rel_caminho.
                objReport.Dictionary.Databases.Clear()
                objReport.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                objReport.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                If RaTodos.Checked = True Then objReport.Dictionary.Variables("tipo_consulta").Value = "Todos"
                If RaPago.Checked = True Then objReport.Dictionary.Variables("tipo_consulta").Value = "Pago"
                ' The S/N flags for correction, fine and interest are computed only for "to
                ' receive" queries. Otherwise the "atualizado" variable is left as the template
                ' defines it.
                If RaReceber.Checked = True Then
                    If ChCorrecao.Checked = True Then
                        correc = "S"
                    Else
                        correc = "N"
                    End If
                    If ChMulta.Checked = True Then
                        multa = "S"
                    Else
                        multa = "N"
                    End If
                    If ChJuros.Checked = True Then
                        juros = "S"
                    Else
                        juros = "N"
                    End If
                    objReport.Dictionary.Variables("tipo_consulta").Value = "à Receber"
                    objReport.Dictionary.Variables("atualizado").Value = "Corre: " & correc & " Multa: " & multa & " Juros: " & juros & "   Valot Atualizado até: " & TxtVencimento.Text
                End If

                objReport("wuser") = CadSis.WkCodUsuario
                ' CInt is safe to apply to cod_gera here only because the "Erro" case was already
                ' excluded above.
                objReport("wcodigogeracao") = CInt(cod_gera)

                objReport.Compile()

                objReport.Show()
            Else
                MsgBox("Erro na geração do relatório!")
            End If
        Else
            MsgBox("Dívida Não Encontrada!")
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        Dim contrib As Integer
        ' Both a system and a cadastro are required. A result of 0 means no taxpayer was found,
        ' and the current taxpayer fields are left unchanged.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" Then
            contrib = objConsulta_Parc.BuscaContribuinteCadastro(CmbSistema.SelectedValue, CDbl(TxtCadastro.Text))
            If contrib <> 0 Then
                TxtContribuinte.Text = contrib
                CmbContribuinte.SelectedValue = contrib
            End If
        End If
    End Sub

    Private Sub TxtMes_KeyPress_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros((KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' The text is compared numerically through implicit conversion, so "13" is cleared
            ' while "07" passes as 7. Empty or non-numeric text throws inside the comparison, and
            ' the empty Catch leaves it as it is.
            If Not (TxtMes.Text >= 1 AndAlso TxtMes.Text <= 12) OrElse TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    Private Sub FrmConsulta_Parc_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both combos are filled first, because the SelectedValue assignments below need their
        ' items to exist.
        objConsulta_Parc.AlimentaContribuinte()
        objConsulta_Parc.AlimentaSistema()
        ' TxtConsulta acts as an entry parameter. When it is empty the form simply opens cleared;
        ' otherwise its text is used as the system value.
        If TxtConsulta.Text = "" Then
            objConsulta_Parc.Limpar()
        Else
            Dim contrib As Integer
            CmbSistema.SelectedValue = TxtConsulta.Text
            objConsulta_Parc.Limpar1()
            RaReceber.Checked = True
            ChCorrecao.Checked = True
            ChMulta.Checked = True
            ChJuros.Checked = True
            ' CDbl throws here if TxtCadastro is empty after Limpar1.
            contrib = objConsulta_Parc.BuscaContribuinteCadastro(CmbSistema.SelectedValue, CDbl(TxtCadastro.Text))
            If contrib <> 0 Then
                TxtContribuinte.Text = contrib
                CmbContribuinte.SelectedValue = contrib
            End If
            ' The parameter is cleared once it has been used, so the preset applies to this load
            ' only.
            TxtConsulta.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' This does the same mirroring as the SelectedIndexChanged handler, but it also fires
            ' while the user types in the combo.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
