Imports Stimulsoft.Report
Public Class FrmNotaEletronica_ConsBoleto
    ''' <summary>
    ''' Shared by every handler on this form; it loads the taxpayer list, fills both grids and
    ''' checks whether an ID exists.
    ''' </summary>
    Protected objNotaEletronica_ConsBoleto As New dbNotaEletronica_ConsBoleto

    Private Sub BtConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtConsulta.Click
        ' Only the date parts are compared, so a start and end on the same day always pass,
        ' whatever times the pickers hold.
        If TxtDataIni.Value.Date > TxtDataFin.Value.Date Then
            MsgBox("Data inicial não pode ser maior que a data final!")
            Exit Sub
        End If
        ' The ToShortDateString and CDate round trip removes the time of day, so 15/03 at 14:20 is
        ' sent as 15/03 at 00:00.
        objNotaEletronica_ConsBoleto.AlimentaGrid(DataGridView1, TxtCpfCnpj.Text, CDate(TxtDataIni.Value.ToShortDateString), CDate(TxtDataFin.Value.ToShortDateString))
    End Sub


    Private Sub FrmNotaEletronica_ConsBoleto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The taxpayer combo is filled before Limpar runs, and later lookups by value depend on
        ' that list.
        objNotaEletronica_ConsBoleto.AlimentaCadastroFiscal()
        objNotaEletronica_ConsBoleto.Limpar()
    End Sub


    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' A zero from SoNumeros means the key was rejected, and setting Handled keeps the
        ' character out of the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        ' Clearing the selection raises SelectedIndexChanged, which copies the new SelectedValue
        ' into the ID box.
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        If TxtCpfCnpj.Text <> "" Then
            ' An empty result means the ID was found. Selecting the combo item by that value then
            ' writes the same ID back into the text box through SelectedIndexChanged.
            Dim result As String = objNotaEletronica_ConsBoleto.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If result = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If TxtCpfCnpj.Text = "" Then
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' If the assignment throws, the error is ignored and the text box keeps its current
            ' text.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtDetalhar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDetalhar.Click
        If DataGridView1.RowCount > 0 Then
            ' The button toggles the panel: the first click shows a slip's details, and the next
            ' click hides the panel and drops the detail columns.
            If FrameDetalhe.Visible = False Then
                Try
                    ' GetFirstRow returns -1 when no row is selected, so nothing opens in that
                    ' case.
                    Dim CurRowIndex As Integer = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Selected)
                    If CurRowIndex > -1 Then
                        FrameDetalhe.Visible = True
                        FrameDetalhe.Focus()
                        ' Cell 6 of the result grid holds the slip key, so this index must match
                        ' the column order that AlimentaGrid builds.
                        objNotaEletronica_ConsBoleto.CarregaDetalheBoleto(DataGridView2, CInt(DataGridView1.Rows(CurRowIndex).Cells(6).Value))
                    End If
                Catch ex As Exception
                    MsgBox("Erro na Consulta, Informar Norlevo Software")
                End Try
            Else
                FrameDetalhe.Visible = False
                DataGridView2.Columns.Clear()
            End If
        End If
    End Sub

    Private Sub BtImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtImprimir.Click
        If TxtDataIni.Value.Date > TxtDataFin.Value.Date Then
            MsgBox("Data inicial não pode ser maior que a data final!")
            Exit Sub
        End If

        Dim report As StiReport = New StiReport()
        report.Load(wk_caminho_rel & "\rel_notaeletronica_boletos.mrt")

        report.Dictionary.Databases.Clear()
        ' Replaces any connection saved in the template with one named fonte_dados, built from
        ' rel_caminho.
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' With no ID typed, the template gets tipoRel 1 and a database null for cpfcnpj; otherwise
        ' it gets 0 and the typed ID.
        If TxtCpfCnpj.Text = "" Then
            report("tipoRel") = 1
            report("cpfcnpj") = DBNull.Value
        Else
            report("tipoRel") = 0
            report("cpfcnpj") = TxtCpfCnpj.Text
        End If

        report("data_inicial") = TxtDataIni.Value.ToShortDateString
        report("data_final") = TxtDataFin.Value.ToShortDateString

        ' The filter values are set before Compile and the header values after it, so keep that
        ' split when adding variables.
        report.Compile()
        'imprime cabeçalho
        report("dtInicial") = TxtDataIni.Text
        ' The pickers' Text is the date as it is displayed on screen, and the report header prints
        ' that text.
        report("dtFinal") = TxtDataFin.Text

        report.Show()

    End Sub

    Private Sub CmbCadFiscal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            ' Does the same as SelectedIndexChanged, so typing in the combo also updates the ID
            ' box.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub
End Class
