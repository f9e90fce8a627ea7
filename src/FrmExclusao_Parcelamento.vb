''' <summary>
''' Staff fill in a taxpayer, a tax system and a registration, and Button1 lists that registration's
''' agreements in GridItens through the shared dbExclusao_Parcelamento instance. BtConfirma then
''' checks, in this order, the open period, the deletion date, the fiscal year of the selected row
''' and its payments, before running four update calls. Each update runs only if the previous one
''' returned an empty string. The taxpayer code box and combo copy their values into each other in
''' both directions. The period checks read the globals WkMovimento, WkEncerrado and WkExercicio
''' after VerificaMovimento runs.
''' </summary>
Public Class FrmExclusao_Parcelamento
    ''' <summary>
    ''' Every handler below calls this one instance, so the lookups, the grid query and the deletion
    ''' steps all go through the same object.
    ''' </summary>
    Protected objExclusao_Parcelamento As New dbExclusao_Parcelamento
    Private Sub FrmExclusao_Parcelamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objExclusao_Parcelamento.AlimentaContribuinte()
        objExclusao_Parcelamento.AlimentaSistema()
        objExclusao_Parcelamento.Limpar()
        TxtDataExclusao.Focus()
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        ' SoNumeros returning 0 means the key is rejected, and setting Handled drops that
        ' keystroke before it reaches the box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        ' When the lookup returns an empty string, the typed code is selected in the combo. Any
        ' other result shows the not-registered message, clears the box and puts focus back on it.
        If TxtContribuinte.Text <> "" Then
            Dim nome As String = objExclusao_Parcelamento.BuscaContribuinte(TxtContribuinte.Text)
            If nome = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' Clearing the code also clears the combo selection, so the two controls never show
            ' different taxpayers.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_GotFocus(sender As Object, e As EventArgs) Handles CmbContribuinte.GotFocus
        ' The list is reloaded only while FrmContribuinte.salvo is True. The selection handler
        ' below sets the flag back to False.
        If FrmContribuinte.salvo = True Then
            objExclusao_Parcelamento.AlimentaContribuinte()
        End If
    End Sub
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Any exception while copying the selection is discarded without a message.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            FrmContribuinte.salvo = False

        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' The combo is a DropDownList and accepts no typed text, so the Delete key is the only
            ' way to clear the system choice from the keyboard.
            CmbSistema.SelectedIndex = -1
        End If
    End Sub
    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        ' And evaluates all three tests. The taxpayer is filled from the registration only when no
        ' code has been typed yet, and a result of 0 leaves both fields as they are.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" And TxtContribuinte.Text = "" Then
            Dim contribuinte As Integer = objExclusao_Parcelamento.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            If contribuinte <> 0 Then
                TxtContribuinte.Text = contribuinte
                CmbContribuinte.SelectedValue = contribuinte
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Checks run in the order taxpayer, system, registration, and focus goes to the first
        ' field that is empty.
        If CmbContribuinte.Text = "" Then
            MsgBox("Contribuinte Obrigatório!")
            CmbContribuinte.Focus()
            Exit Sub
        End If

        If CmbSistema.Text = "" Then
            MsgBox("Sistema Obrigatório!")
            CmbSistema.Focus()
            Exit Sub
        End If
        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Obrigatório!")
            TxtCadastro.Focus()
            Exit Sub
        End If
        objExclusao_Parcelamento.ConsultaDivida(CmbContribuinte.SelectedValue, CmbSistema.SelectedValue, TxtCadastro.Text)

    End Sub

    Private Sub BtConfirma_Click(sender As Object, e As EventArgs) Handles BtConfirma.Click
        Dim mensagem As String
        Dim contribuinte As Integer
        Dim sistema As Integer
        Dim cadastro As Double
        Dim divida As Integer
        Dim subdivida As Integer
        Dim dataparcelamento As Date
        Dim vencimento As Date
        Dim numero As Integer

        ' This runs on every click because the checks below read WkMovimento and WkEncerrado right
        ' after it.
        VerificaMovimento()

        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If
        ' Dates on or before WkEncerrado are refused. If the period is closed through day N, day N
        ' is rejected and day N+1 is accepted.
        If TxtDataExclusao.Value.Date <= WkEncerrado Then
            MsgBox("Data da Exclusão Inválida, movimento encerrado!")
            Exit Sub
        End If
        ' With an empty grid the click does nothing. Otherwise every value is read from
        ' CurrentRow, the single selected row.
        If GridItens.Rows.Count <= 0 Then Exit Sub
        contribuinte = CmbContribuinte.SelectedValue
        sistema = CmbSistema.SelectedValue
        cadastro = CDbl(TxtCadastro.Text)
        divida = GridItens.CurrentRow.Cells("cddivida").Value
        subdivida = GridItens.CurrentRow.Cells("cdsubdivida").Value
        dataparcelamento = GridItens.CurrentRow.Cells("dataparcelamento").Value
        vencimento = GridItens.CurrentRow.Cells("vencimento").Value
        numero = GridItens.CurrentRow.Cells("numero").Value
        ' For a row with debt 99 and subdebt 99, the payment check and all updates use system 0.
        If divida = 99 And subdivida = 99 Then
            sistema = 0
        End If
        ' The check uses the year of the due date, not the agreement date. If WkExercicio is Y, a
        ' row due in year Y-1 is rejected.
        If Year(vencimento) < WkExercicio Then
            MsgBox("Erro - Parcelado em exercício anterior, exclusão não efetuada!")
            Exit Sub
        End If

        If objExclusao_Parcelamento.VerificaPagamento(contribuinte, sistema, cadastro, divida, subdivida) > 0 Then
            MsgBox("Erro - Consta pagamento em alguma parcela do parcelamento!")
            Exit Sub
        End If

        ' vbDefaultButton2 makes No the default button, so pressing Enter does not delete.
        If MsgBox("Confirma Exclusão do Parcelamento numero: " & numero & " ", vbDefaultButton2 + vbYesNo) = vbYes Then
            ' If a step returns a message, the later steps are skipped. Nothing here reverts the
            ' steps that already ran.
            mensagem = objExclusao_Parcelamento.atualizaseq(sistema, cadastro, divida, subdivida, dataparcelamento, numero)
            If mensagem = "" Then
                mensagem = objExclusao_Parcelamento.atualizafinan(sistema, cadastro, divida, subdivida, dataparcelamento, numero)
                If mensagem = "" Then
                    mensagem = objExclusao_Parcelamento.atualizaParcelamento(numero, TxtDataExclusao.Value)
                    If mensagem = "" Then mensagem = objExclusao_Parcelamento.AtualizaVinculoAgua(numero, TxtDataExclusao.Value)
                    If mensagem = "" Then
                        MsgBox("Exclusão Efetuada com Sucesso!")
                        ' The grid is queried again with the same arguments so the deleted
                        ' agreement no longer appears.
                        objExclusao_Parcelamento.ConsultaDivida(CmbContribuinte.SelectedValue, CmbSistema.SelectedValue, TxtCadastro.Text)
                    Else
                        MsgBox("Problemas na Atualização da Tabela Parcelamento, contate o suporte ténico!")
                    End If

                Else
                    MsgBox("Problemas na Atualização do Financeiro, contate o suporte ténico!")
                End If
            Else
                MsgBox("Problemas na Atualização do FinanceiroSeq, contate o suporte ténico!")
            End If
        End If
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtAdcContribuinte_Click(sender As Object, e As EventArgs) Handles BtAdcContribuinte.Click
        ' The dialog is modal. When the combo next gets focus, its GotFocus handler decides
        ' whether to reload the list.
        FrmContribuinte.ShowDialog()
    End Sub
End Class
