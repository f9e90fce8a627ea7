''' <summary>
''' Drives a screen that queries electronic invoices by taxpayer ID, date range and status, then
''' details their taxes, prints a selected invoice, or lists its items, passing all data work to one
''' shared dbNotaEletronica_Movimentacao instance. The ID text box and the fiscal-registry combo
''' keep each other in sync: picking in the combo copies its value into the box, clearing the box
''' resets the combo, and leaving the box looks the ID up and selects it. The load handler fills the
''' combo and clears state before any query runs. The BotaoConsulta flag on the shared object gates
''' opening the maintenance form until a query has run.
''' </summary>
Public Class FrmNotaEletronica_Movimentacao

    Protected objNotaEletronica_Movimentacao As New dbNotaEletronica_Movimentacao

#Region "Validações da Tela (TxtCpfCnpj_KeyPress, TxtCpfCnpj_LostFocus, TxtCpfCnpj_TextChanged, CmbCadFiscal_SelectedIndexChanged, CmbCadFiscal_KeyUp)"
    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' SoNumeros returns 0 for keys it rejects, and setting Handled drops that keystroke, so
        ' the box accepts only what SoNumeros lets through.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub CmbCadFiscal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Clearing the selection raises SelectedIndexChanged, which copies the now-empty
            ' selected value into the ID box.
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        If Me.TxtCpfCnpj.Text <> "" Then
            Dim Str As String

            Str = objNotaEletronica_Movimentacao.BuscaCadastroFiscal(TxtCpfCnpj.Text)

            ' An empty result from BuscaCadastroFiscal counts as found; any other text means the
            ' ID is cleared and focus returns to the box.
            If Str = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If

        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        If Me.TxtCpfCnpj.Text = "" Then
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Any exception raised while copying the selected value is discarded.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmNotaEletronica_Movimentacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objNotaEletronica_Movimentacao.AlimentaCadastroFiscal()
        objNotaEletronica_Movimentacao.Limpar()
        ' Stays disabled until a query runs, because BtConsulta_Click turns it on.
        BtAlterarNota.Enabled = False
    End Sub

    Private Sub BtConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtConsulta.Click
        objNotaEletronica_Movimentacao.BotaoConsulta = True
        BtAlterarNota.Enabled = True
        PictureCarregando.Visible = True
        ' The start and end dates both get a midnight time appended, and only the status text's
        ' first character is sent: a status shown as "Xyz" is passed as "X".
        objNotaEletronica_Movimentacao.Consultar(DataGridView1, TxtCpfCnpj.Text, FormatDateTime(TxtDataIni.Value, DateFormat.ShortDate) & " 00:00:00", FormatDateTime(TxtDataFin.Value, DateFormat.ShortDate) & " 00:00:00", Mid(CmbStatus.Text, 1, 1))
        PictureCarregando.Visible = False
    End Sub
#End Region

#Region "Detalhamento e Impressão (BtDetalhar_Click/Button1_Click)"
    Private Sub BtDetalhar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDetalhar.Click
        ' With an empty grid the routine exits before the detail group is toggled, so it never
        ' opens without rows.
        If DataGridView1.Rows.Count > 0 Then
            objNotaEletronica_Movimentacao.SomarValores()
        Else
            MsgBox("Erro no detalhamento, consulta vazia!")
            Exit Sub
        End If

        If GroupDetalhar.Visible Then
            GroupDetalhar.Visible = False
        Else
            GroupDetalhar.Visible = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Codigo As String = ""
        Dim Str As String = ""

        ' Printing is refused while the tax detail group is open.
        If GroupDetalhar.Visible Then
            MsgBox("Feche o detalhamento dos impostos!")
            Exit Sub
        Else
            If DataGridView1.Rows.Count > 0 Then
                Dim CodSistOnline As String = ""
                ' The key joins cells 2, 0 and 1 of the current row with "|": cells "A", "B", "C"
                ' give "C|A|B".
                Codigo = DataGridView1.CurrentRow.Cells(2).Value & "|" & DataGridView1.CurrentRow.Cells(0).Value & "|" & DataGridView1.CurrentRow.Cells(1).Value

                CodSistOnline = objNotaEletronica_Movimentacao.BuscaCodigoSistemaOnline()

                PictureCarregando.Visible = True
                ' Refresh paints the loading image right away, before the print call occupies the
                ' UI thread.
                PictureCarregando.Refresh()

                Str = objNotaEletronica_Movimentacao.Imprimir(Codigo, CodSistOnline)

                PictureCarregando.Visible = False
                ' The literal "Erro" is the only result treated as a print failure.
                If Str = "Erro" Then
                    MsgBox("Problemas na impressão, contate o suporte técnico!")
                    Exit Sub
                End If

            Else
                MsgBox("Erro no detalhamento, consulta vazia!")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub CmbCadFiscal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
    Private Sub BtAlterarNota_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterarNota.Click
        ' The flag is only set in BtConsulta_Click.
        If objNotaEletronica_Movimentacao.BotaoConsulta Then
            FrmNotaEletronica_ManutencaoNFS.Show()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If PanelItens.Visible = False Then
            If DataGridView1.Rows.Count > 0 Then
                ' The main grid is disabled while the items panel is open, so the current row
                ' whose items are listed stays fixed until the panel closes.
                DataGridView1.Enabled = False
                PanelItens.Visible = True
                Dim CodNota As Double

                ' Cell 0 of the current row supplies the invoice code, converted implicitly to
                ' Double.
                CodNota = DataGridView1.CurrentRow.Cells(0).Value
                objNotaEletronica_Movimentacao.ConsultarItens(DataGridItens, CodNota)
            Else
                DataGridView1.Enabled = True
                MsgBox("Erro no detalhamento, consulta vazia!")
            End If
        Else
            PanelItens.Visible = False
            DataGridView1.Enabled = True
        End If
    End Sub

#End Region

End Class
