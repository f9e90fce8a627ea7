''' <summary>
''' Windows form for reversing recorded payments, either for a single debt installment or for a
''' whole DAM, chosen by the rbDAM radio button. Querying, clearing and writing are delegated to a
''' dbEstorno_Receitas instance, and the optional reversal authentication goes to dbGeral. On load
''' the lookup lists are filled and the form is cleared. The search button and every successful or
''' failed reversal call ConsultaDivida with the same filter fields. btExcluir reads the current
''' GridItens row, calls VerificaMovimento, checks the globals WkMovimento and WkEncerrado, asks for
''' confirmation, writes the reversal and then queries again.
''' </summary>
Public Class FrmEstorno_Receitas

    Protected objEstorno_Receitas As New dbEstorno_Receitas
    Protected objGeral As New dbGeral

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' All filter fields are passed as typed, empty ones included. rbDAM.Checked tells
        ' ConsultaDivida which mode to search in, and TxtDam is passed even in normal mode.
        objEstorno_Receitas.ConsultaDivida(CmbContribuinte.SelectedValue, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, _
                                           TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, rbDAM.Checked, TxtDam.Text)

    End Sub

    Private Sub FrmEstorno_Receitas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both lookup lists are filled before Limpar runs, and focus then goes to the exclusion
        ' date, the first thing the reversal checks.
        Me.objEstorno_Receitas.AlimentaSistema()
        Me.objEstorno_Receitas.AlimentaContribuinte()
        Me.objEstorno_Receitas.Limpar()
        Me.TxtDataExclusao.Focus()

    End Sub

    Private Sub CmbContribuinte_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        ' Pressing Delete clears the selection, so SelectedValue, which is passed to
        ' ConsultaDivida, becomes Nothing and that filter is dropped from the next search.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
        End If

    End Sub

    Private Sub CmbSistema_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click

        Dim vResultado As String
        Dim i As Integer
        Dim wContribuinte As Integer
        Dim wSistema As Integer
        Dim wCadastro As Integer
        Dim wAno As Integer
        Dim wMes As Integer
        Dim wParcela As Integer
        Dim wDivida As Integer
        Dim wSubDivida As Integer
        Dim wDataPagamento As Date
        Dim wCodReceita As Decimal = 0.0
        Dim wValor As Decimal = 0.0
        Dim wCodigoBarras As String = ""

        Dim wDAM As Integer
        Dim wCodigoBarrasDam As String = ""
        Dim wDataDam As Date
        If rbDAM.Checked = False Then
            ' Set to True only after every cell has been read. The Catch uses it to tell a missing
            ' or unreadable row apart from a failure in the movement checks or the write.
            Dim wLido As Boolean = False
            Try
                ' If no row is current, CurrentRow is Nothing and this line throws, which ends in
                ' the "no record selected" message.
                i = Me.GridItens.CurrentRow.Index
                ' Normal-mode column layout: 0-7 are the debt keys, 8 the revenue code, 9 the
                ' barcode, 10 the value and 11 the payment date. Each cell text is converted
                ' implicitly, so an empty or non-numeric cell throws here.
                wContribuinte = Me.GridItens.Rows.Item(i).Cells(0).Value.ToString
                wSistema = Me.GridItens.Rows.Item(i).Cells(1).Value.ToString
                wCadastro = Me.GridItens.Rows.Item(i).Cells(2).Value.ToString
                wAno = Me.GridItens.Rows.Item(i).Cells(3).Value.ToString
                wMes = Me.GridItens.Rows.Item(i).Cells(4).Value.ToString
                wParcela = Me.GridItens.Rows.Item(i).Cells(5).Value.ToString
                wDivida = Me.GridItens.Rows.Item(i).Cells(6).Value.ToString
                wSubDivida = Me.GridItens.Rows.Item(i).Cells(7).Value.ToString
                wDataPagamento = Me.GridItens.Rows.Item(i).Cells(11).Value.ToString
                wValor = Me.GridItens.Rows.Item(i).Cells(10).Value.ToString
                wCodigoBarras = Me.GridItens.Rows.Item(i).Cells(9).Value.ToString
                wCodReceita = Me.GridItens.Rows.Item(i).Cells(8).Value.ToString
                wLido = True

                ' The two checks below read WkMovimento and WkEncerrado right after this call, so
                ' the call must stay before them.
                Call VerificaMovimento()

                If IsNothing(WkMovimento) Then
                    MsgBox("Favor Abrir Movimento!")

                    Exit Sub
                End If

                ' Only the date part is compared. If WkEncerrado is day D, an exclusion dated D is
                ' refused and one dated D+1 passes.
                If Me.TxtDataExclusao.Value.Date <= WkEncerrado Then

                    MsgBox("Data da exclusão inválida!, movimento encerrado!")

                    Exit Sub
                End If

                ' DefaultButton2 makes "No" the default, so pressing Enter does not confirm the
                ' reversal.
                If MsgBox("Confirma exclusão da baixa?, sistema: " & wSistema & " cadastro/guia: " & wCadastro & " Ano: " & wAno & " Mês: " & wMes & _
                          " Parcela: " & wParcela, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

                    ' The full picker value, time included, is sent here, while the DAM branch
                    ' sends only .Date. An empty returned string means success, and any other text
                    ' is treated as an error.
                    vResultado = Me.objEstorno_Receitas.GravarExtornoBaixa(wContribuinte, wSistema, wCadastro, wAno, wMes, _
                                                                              wParcela, wDivida, wSubDivida, Me.TxtDataExclusao.Value, _
                                                                              wCodReceita, _
                                                                              wValor, _
                                                                              wDataPagamento)

                    If vResultado = "" Then
                        MsgBox("Extorno da baixa concluído com sucesso!")
                        ' Authentication runs only when both globals equal 1. The document number
                        ' comes from TxtNossoNumero, not from the grid row, and wValor is passed
                        ' in two argument positions.
                        If wautentic = 1 And wIni_AutenticaExt = 1 Then
                            objGeral.AutenticarExtorno("Baixa", Me.TxtNossoNumero.Text, wCadastro, wAno, wParcela,
                                                       wCodigoBarras, wDataPagamento, wValor, wSistema, wMes,
                                                       wDivida, wSubDivida, wValor)
                        End If
                        ' Runs the query again with the current filters, so the grid matches the
                        ' state after the write.
                        Me.objEstorno_Receitas.ConsultaDivida(CmbContribuinte.SelectedValue, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, _
                                                                   TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, rbDAM.Checked, TxtDam.Text)
                    Else
                        MsgBox("Erro no extorno da baixa, contate o suporte técnico!")
                    End If
                End If
            Catch ex As Exception
                ' When the row was read, the exception came from the checks or the write. The
                ' message then shows ex.Message and the query runs again.
                If Not wLido Then
                    MsgBox("Nenhum registro selecionado para exclusão!")
                Else
                    MsgBox("Erro no extorno da baixa, contate o suporte técnico! " & ex.Message)
                    Me.objEstorno_Receitas.ConsultaDivida(CmbContribuinte.SelectedValue, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, _
                                                          TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, rbDAM.Checked, TxtDam.Text)
                End If
            End Try
        Else
            Dim vBaixas As String
            Dim c As Integer
            ' The DAM values are reset before reading, so a failed read does not leave values from
            ' an earlier run.
            wDataDam = Nothing
            wContribuinte = 0
            wCodigoBarrasDam = ""

            Try
                c = Me.GridItens.CurrentRow.Index
                wContribuinte = Me.GridItens.Rows.Item(c).Cells(0).Value.ToString
                ' DAM-mode column layout: 0 is the taxpayer, 1 the DAM number, 2 the DAM date and
                ' 4 the barcode. Column 3 is not read.
                wDAM = Me.GridItens.Rows.Item(c).Cells(1).Value.ToString
                wDataDam = Me.GridItens.Rows.Item(c).Cells(2).Value.ToString
                wCodigoBarrasDam = Me.GridItens.Rows.Item(c).Cells(4).Value.ToString

                Call VerificaMovimento()

                If IsNothing(WkMovimento) Then
                    MsgBox("Favor Abrir Movimento!")

                    Exit Sub
                End If

                If Me.TxtDataExclusao.Value.Date <= WkEncerrado Then

                    MsgBox("Data da exclusão inválida!, movimento encerrado!")

                    Exit Sub
                End If

                If MsgBox("Confirma exclusão da baixa?, dam: " & wDAM & "", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    ' Like the normal write, an empty return means success.
                    vBaixas = Me.objEstorno_Receitas.GravarExtornoBaixaDam(wContribuinte, wDAM, Me.TxtDataExclusao.Value.Date, wCodigoBarrasDam, wDataDam)

                    If vBaixas = "" Then
                        MsgBox("Extorno da baixa concluído com sucesso!")
                        If wautentic = 1 And wIni_AutenticaExt = 1 Then
                            ' The DAM number fills both document slots, zeros fill the year,
                            ' installment, system, month and debt codes, and the barcode goes
                            ' where the normal call passes a value.
                            objGeral.AutenticarExtorno("DAM", wDAM, wDAM, 0, 0,
                                                       wDataDam, wDataDam, wCodigoBarrasDam, 0, 0,
                                                       0, 0, wCodigoBarrasDam)
                        End If
                        Me.objEstorno_Receitas.ConsultaDivida(CmbContribuinte.SelectedValue, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text,
                                                              TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, rbDAM.Checked, TxtDam.Text)
                    Else
                        MsgBox("Erro no extorno da baixa, contate o suporte técnico!")
                    End If
                End If
            Catch ex As Exception
                ' Unlike the normal branch, this test looks only at CurrentRow. A selected row
                ' with a bad cell therefore gets the support message and a fresh query, not the
                ' "no record" message.
                If Me.GridItens.CurrentRow Is Nothing Then
                    MsgBox("Nenhum registro selecionado para exclusão!")
                Else
                    MsgBox("Erro no extorno da baixa, contate o suporte técnico! " & ex.Message)
                    Me.objEstorno_Receitas.ConsultaDivida(CmbContribuinte.SelectedValue, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text,
                                                          TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, rbDAM.Checked, TxtDam.Text)
                End If
            End Try
        End If
    End Sub

    Private Sub TxtNossoNumero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNossoNumero.LostFocus
        ' An empty field is skipped, so tabbing through the form without typing triggers no
        ' lookup.
        If TxtNossoNumero.Text = "" Then
            Exit Sub
        End If
        ' When BuscaNossoNumero returns "Erro", the form is cleared and focus goes back to this
        ' field so the user can type the number again.
        If Me.objEstorno_Receitas.BuscaNossoNumero(TxtNossoNumero.Text) = "Erro" Then
            MsgBox("Nosso Numero Inválido ou dívida não baixada!")
            Call Me.objEstorno_Receitas.Limpar()
            Me.TxtNossoNumero.Focus()
        End If

    End Sub

    Private Sub TxtNossoNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNossoNumero.TextChanged
        ' Erasing the number clears the whole form through Limpar, the same reset used when a
        ' lookup fails.
        If Me.TxtNossoNumero.Text = "" Then
            Me.objEstorno_Receitas.Limpar()
        End If
    End Sub

    Private Sub TxtNossoNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNossoNumero.KeyPress
        Dim vKeyAscii As Short
        vKeyAscii = Asc(e.KeyChar)
        ' A zero from SoNumeros marks the key as rejected, and setting Handled drops the character
        ' before it reaches the box. The same pattern repeats in the handlers below.
        vKeyAscii = ValidaTextBox.SoNumeros(vKeyAscii)
        If vKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim vKeyAscii As Int16
        vKeyAscii = Asc(e.KeyChar)
        vKeyAscii = ValidaTextBox.SoNumeros(vKeyAscii)
        If vKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim vKeyAscii As Int16
        vKeyAscii = Asc(e.KeyChar)
        vKeyAscii = ValidaTextBox.SoNumeros(vKeyAscii)
        If vKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim vKeyAscii As Int16
        vKeyAscii = Asc(e.KeyChar)
        vKeyAscii = ValidaTextBox.SoNumeros(vKeyAscii)
        If vKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim vKeyAscii As Int16
        vKeyAscii = Asc(e.KeyChar)
        vKeyAscii = ValidaTextBox.SoNumeros(vKeyAscii)
        If vKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim vKeyAscii As Int16
        vKeyAscii = Asc(e.KeyChar)
        vKeyAscii = ValidaTextBox.SoNumeros(vKeyAscii)
        If vKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim vKeyAscii As Int16
        vKeyAscii = Asc(e.KeyChar)
        vKeyAscii = ValidaTextBox.SoNumeros(vKeyAscii)
        If vKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' The text is compared to numbers by implicit conversion, so "13" is cleared with a
            ' message while "7" is kept. Empty or non-numeric text throws, and the empty Catch
            ' leaves it as typed.
            If TxtMes.Text < 1 Or TxtMes.Text > 12 Or TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub rbDAM_CheckedChanged(sender As Object, e As EventArgs) Handles rbDAM.CheckedChanged
        ' DAM mode shows the DAM field and its label and hides the Nosso Numero pair, and normal
        ' mode does the opposite. Both text values are still passed to ConsultaDivida whichever
        ' mode is active.
        If rbDAM.Checked Then
            TxtNossoNumero.Visible = False
            Label9.Visible = False
            TxtDam.Visible = True
            Label10.Visible = True
        Else
            TxtNossoNumero.Visible = True
            Label9.Visible = True
            TxtDam.Visible = False
            Label10.Visible = False
        End If
    End Sub
    Private Sub rbNormal_Click(sender As Object, e As EventArgs) Handles rbNormal.Click

    End Sub

    Private Sub rbDAM_Click(sender As Object, e As EventArgs) Handles rbDAM.Click

    End Sub

    Private Sub rbNormal_CheckedChanged(sender As Object, e As EventArgs) Handles rbNormal.CheckedChanged

    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged

    End Sub
End Class
