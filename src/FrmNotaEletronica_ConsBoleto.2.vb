''' <summary>
''' A form that lists records for a taxpayer ID (CPF/CNPJ) and date range in a grid, shows a
''' selected row's detail in a second grid, and prints the same filter through a Stimulsoft report.
''' The ID text box and the registry combo keep each other in sync through their change events. All
''' data access goes through one shared helper object. Loading fills the combo before any search.
''' </summary>
Public Class FrmNotaEletronica_ConsBoleto
    Protected objNotaEletronica_ConsBoleto As New dbNotaEletronica_ConsBoleto

    Private Sub BtConsulta_Click(sender As Object, e As EventArgs) Handles BtConsulta.Click

        ' Only the date parts are compared, so times on the pickers never block a same-day range.
        If TxtDataIni.Value.Date > TxtDataFin.Value.Date Then
            MsgBox("Data inicial não pode ser maior que a data final!")
            Exit Sub
        End If
        ' Dates are passed as short date strings, so their format follows the current culture.
        objNotaEletronica_ConsBoleto.AlimentaGrid(DataGridView1, TxtCpfCnpj.Text, TxtDataIni.Value.ToShortDateString, TxtDataFin.Value.ToShortDateString)

    End Sub

    Private Sub FrmNotaEletronica_ConsBoleto_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' The combo is filled before Limpar runs, so both act on a loaded form.
        objNotaEletronica_ConsBoleto.AlimentaCadastroFiscal()
        objNotaEletronica_ConsBoleto.Limpar()
    End Sub

    Private Sub TxtCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim wkRetorno As Short
        wkRetorno = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected character, and setting Handled drops the keystroke.
        wkRetorno = ValidaTextBox.SoNumeros(wkRetorno)
        If wkRetorno = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Clearing the selection raises SelectedIndexChanged, which copies the now-empty value
            ' into the ID box.
            Me.CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(sender As Object, e As EventArgs) Handles TxtCpfCnpj.LostFocus

        If TxtCpfCnpj.Text = "" Then
            Exit Sub
        End If
        Dim wkItem As String

        wkItem = objNotaEletronica_ConsBoleto.BuscaCadastroFiscal(TxtCpfCnpj.Text)
        ' An empty return from BuscaCadastroFiscal selects the typed ID in the combo; any other
        ' return clears the box and returns focus to it.
        If wkItem = "" Then
            CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
        Else
            MsgBox("CPF/CNPJ não encontrado!")
            TxtCpfCnpj.Text = ""
            TxtCpfCnpj.Focus()
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles TxtCpfCnpj.TextChanged

        If TxtCpfCnpj.Text = "" Then
            CmbCadFiscal.SelectedValue = -1
        End If

    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Setting the text raises TxtCpfCnpj_TextChanged; exceptions from the conversion are
            ' discarded, so the box keeps its value.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue

        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtDetalhar_Click(sender As Object, e As EventArgs) Handles BtDetalhar.Click

        Dim wk_Selecionado As Integer


        If DataGridView1.RowCount > 0 Then
            ' The same button toggles the detail frame: it opens with data when hidden and closes
            ' when shown.
            If FrameDetalhe.Visible = False Then

                Try
                    ' GetFirstRow returns -1 when no row is selected, so nothing opens.
                    wk_Selecionado = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
                    If wk_Selecionado > -1 Then
                        FrameDetalhe.Visible = True
                        FrameDetalhe.Focus()
                        ' The value in column 6 of the selected row is the key the detail query
                        ' uses.
                        objNotaEletronica_ConsBoleto.CarregaDetalheBoleto(DataGridView2, DataGridView1.Rows(wk_Selecionado).Cells(6).Value)
                    End If

                Catch ex As Exception
                    MsgBox("Erro na Consulta, Informar Norlevo Software")
                End Try


            Else

                FrameDetalhe.Visible = False
                ' Clearing the columns makes each later open rebuild the detail grid from scratch.
                DataGridView2.Columns.Clear()

            End If

        End If


    End Sub

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click

        If TxtDataIni.Value.Date > TxtDataFin.Value.Date Then
            MsgBox("Data inicial não pode ser maior que a data final!")
            Exit Sub
        End If

        'stimulsoft
        Dim report As New Stimulsoft.Report.StiReport()
        report.Load(wk_caminho_rel & "\rel_notaeletronica_boletos.mrt")
        ' The connections saved in the template are replaced by one named fonte_dados, using
        ' rel_caminho.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados",
                                                                                        "fonte_dados",
                                                                                        rel_caminho,
                                                                                        False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' A blank ID sets tipoRel to 1 with a null cpfcnpj; otherwise tipoRel is 0 and the typed
        ' ID is passed.
        If TxtCpfCnpj.Text = "" Then
            report("tipoRel") = 1
            report("cpfcnpj") = DBNull.Value
        Else
            report("tipoRel") = 0
            report("cpfcnpj") = TxtCpfCnpj.Text
        End If
        report("data_inicial") = TxtDataIni.Value.ToShortDateString
        report("data_final") = TxtDataFin.Value.ToShortDateString

        report.Compile()
        ' These two values are set after Compile, and they take the pickers' display text rather
        ' than short date strings.
        report("dtInicial") = TxtDataIni.Text
        report("dtFinal") = TxtDataFin.Text
        report.Show()
    End Sub

    Private Sub CmbCadFiscal_TextChanged(sender As Object, e As EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue

        Catch ex As Exception

        End Try
    End Sub
End Class
