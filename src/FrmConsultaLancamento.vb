''' <summary>
''' Collects a year, month, collection system and an optional payment date range, checks them, and
''' passes them to one dbConsultaLancamento object that fills the grid and then totals it. On load
''' that object runs Limpar and then AlimentaSistema, before any query can be made. Printing makes
''' no new query: it copies the rows already in the grid into a DataSet and gives it to a Stimulsoft
''' report. The KeyPress handlers let only keys accepted by SoNumeros through, and the date boxes
''' also add slashes as the user types.
''' </summary>
Public Class FrmConsultaLancamento
    ''' <summary>
    ''' One instance serves Load, every query and the totals, so AlimentaGrid and SomarValorGrid
    ''' always act on the same object.
    ''' </summary>
    Protected objConsultaLancamento As New dbConsultaLancamento

    Private Sub FrmConsultaLancamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objConsultaLancamento.Limpar()
        objConsultaLancamento.AlimentaSistema()
    End Sub

    Private Sub btnConsultar_Click(sender As Object, e As EventArgs) Handles btnConsultar.Click
        Dim codsistema As Integer
        If cmbSistema.Text = "" Or TxtExercicio.Text = "" Then
            MsgBox("Exercício ou Sistema Inválido!")
            Exit Sub
        ElseIf TxtDataIni.Text <> "" Or TxtDataFin.Text <> "" Then
            If TxtDataIni.Text = "" Then
                MsgBox("Intervalo de Data Obrigatório!")
                TxtDataIni.Focus()
                Exit Sub
            End If
            If TxtDataFin.Text = "" Then
                MsgBox("Intervalo de Data Obrigatório!")
                TxtDataFin.Focus()
                Exit Sub
            End If
            If ChVencimento.Checked = True Then
                MsgBox("Opção Pagamento no Vencimento do Débito será inativada")
                ChVencimento.Checked = False
            End If
        End If

        ' The query runs on the UI thread, so Refresh is what makes the loading picture appear
        ' before the grid call blocks.
        btnConsultar.Enabled = False

        PictureCarregando.Visible = True
        PictureCarregando.Refresh()


        ' The system code comes from the combo's SelectedValue, not from its displayed text.
        codsistema = cmbSistema.SelectedValue

        ' Year, month and dates are passed as raw text. The totals are summed only after the grid
        ' has been filled.
        objConsultaLancamento.AlimentaGrid(dtGrid, codsistema, TxtExercicio.Text, TxtMes.Text, ChVencimento.Checked, TxtDataIni.Text, TxtDataFin.Text)
        objConsultaLancamento.SomarValorGrid()

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

        btnConsultar.Enabled = True
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' When SoNumeros returns 0 the key is rejected, and setting Handled stops the character
        ' from being entered.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim report As Stimulsoft.Report.StiReport
        Dim tabela As DataTable
        Dim dsConsulta As DataSet
        Dim dr As DataRow
        Dim cont, cont_columns As Integer


        report = New Stimulsoft.Report.StiReport
        report.Load(wk_caminho_rel & "\rel_consulta_lancamentos_tributos.mrt")
        report.Dictionary.Databases.Clear()
        ' Replaces any database saved in the template with one named fonte_dados that uses the
        ' rel_caminho connection.
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables("exercicio").Value = TxtExercicio.Text
        report.Dictionary.Variables("mes").Value = TxtMes.Text
        report.Dictionary.Variables("sistema").Value = cmbSistema.Text

        If ChVencimento.Checked = True Then
            report.Dictionary.Variables("wvencimento").Value = "Pago no vencto."
        Else
            report.Dictionary.Variables("wvencimento").Value = "Pago no Exercício"

        End If

        ' Set only when both dates are filled; otherwise the variable keeps the template's value.
        If TxtDataIni.Text <> "" And TxtDataFin.Text <> "" Then
            report.Dictionary.Variables("wpagamento").Value = "Pagos entre " & TxtDataIni.Text & " à " & TxtDataFin.Text
        End If

        tabela = New DataTable
        dsConsulta = New DataSet("consulta")

        tabela = dsConsulta.Tables.Add("tabela")

        tabela.Columns.Add("Tributo")
        tabela.Columns.Add("Valor_lançado")
        tabela.Columns.Add("valor_receber")
        tabela.Columns.Add("valor_pago")
        tabela.Columns.Add("valor_pago_original")

        tabela.Rows.Clear()

        ' Cells are copied by position, so grid column i goes to table column i. A column added to
        ' either must be added to the other at the same index.
        For cont = 0 To dtGrid.Rows.Count - 1
            dr = tabela.NewRow
            For cont_columns = 0 To dtGrid.Columns.Count - 1
                dr.Item(cont_columns) = dtGrid.Rows(cont).Cells(cont_columns).Value
            Next
            tabela.Rows.Add(dr)
        Next

        ' The name must match the data source expected by the .mrt template.
        report.RegData("fonte_dados_consulta", dsConsulta)

        report.Compile()
        report.Show()

    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' KeyPress fires before the character is inserted. With "12" in the box, typing 0 makes
        ' the text "12/", and then the 0 is added, giving "12/0". Backspace (8) adds no slash.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And (KeyAscii <> 8) And (KeyAscii <> 0) Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        If TxtDataIni.Text = "" Then
            Exit Sub
        End If
        ' A blank box is allowed so the range can stay empty. Text that IsDate rejects is cleared,
        ' and focus goes back to the box.
        If Not IsDate(TxtDataIni.Text) Then
            MsgBox("Data Inválida!")
            TxtDataIni.Text = ""
            TxtDataIni.Focus()
        End If

    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' Same slash insertion as the start date, at lengths 2 and 5.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And (KeyAscii <> 8) And (KeyAscii <> 0) Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        If TxtDataFin.Text = "" Then
            Exit Sub
        End If
        ' Same check as the start date: blank passes, invalid text is cleared and the box takes
        ' focus again.
        If Not IsDate(TxtDataFin.Text) Then
            MsgBox("Data Inválida!")
            TxtDataFin.Text = ""
            TxtDataFin.Focus()
        End If

    End Sub

End Class
