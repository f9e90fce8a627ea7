' Handles the removal of an installment plan ("parcelamento") for a taxpayer. The taxpayer code
' box and the taxpayer combo are kept in step with each other, and either can be found from system
' plus registration number. Button1 checks the three selections and passes them to ConsultaDivida.
' BtConfirma then works on the grid's current row: it runs date, year and payment checks and asks
' the user to confirm. After that it calls four update methods in a fixed order, and each one runs
' only when the one before it returned an empty string.
Option Explicit On
Public Class FrmExclusao_Parcelamento

    ''' <summary>
    ''' Every handler uses this one data object, and Load fills both lookup lists before any lookup
    ''' runs.
    ''' </summary>
    Protected objExclusao_Parcelamento As New dbExclusao_Parcelamento
    Private Sub FrmExclusao_Parcelamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objExclusao_Parcelamento.AlimentaContribuinte()
        objExclusao_Parcelamento.AlimentaSistema()
        objExclusao_Parcelamento.Limpar()
        TxtDataExclusao.Focus()
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' SoNumeros returns 0 for a rejected key, and setting Handled drops that key, so only keys
        ' it passes reach the box that CInt later converts.
        Dim K As Short = Asc(CChar(e.KeyChar))
        K = ValidaTextBox.SoNumeros(K)
        If K = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        ' An empty string from BuscaContribuinte means the code exists, so the combo is synced;
        ' any other result clears the box and returns focus to it.
        If TxtContribuinte.Text <> "" Then
            Dim Valor As String = objExclusao_Parcelamento.BuscaContribuinte(CInt(TxtContribuinte.Text))
            If Valor = "" Then
                CmbContribuinte.SelectedValue = TxtContribuinte.Text
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' Clearing the code also clears the combo selection, so the two controls never
            ' disagree.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub
    Private Sub CmbContribuinte_GotFocus(sender As Object, e As EventArgs) Handles CmbContribuinte.GotFocus
        ' The salvo flag is set True by the taxpayer form opened from BtAdcContribuinte, so the
        ' list is reloaded once here to include the new entry; SelectedIndexChanged sets the flag
        ' back to False.
        If FrmContribuinte.salvo = True Then objExclusao_Parcelamento.AlimentaContribuinte()
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Errors are swallowed because SelectedValue may not convert to text while the list is
            ' being rebound.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            FrmContribuinte.salvo = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim K As Short = Asc(CChar(e.KeyChar))
        K = ValidaTextBox.SoNumeros(K)
        If K = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub
    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        ' The lookup by system and registration runs only when no taxpayer code is typed, so it
        ' never overwrites one the user chose.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" And TxtContribuinte.Text = "" Then
            Dim Contribuinte As Integer = objExclusao_Parcelamento.BuscaContribuinteCadastro(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text))
            ' For an Integer, Nothing is 0, so a result of 0 leaves both controls unchanged.
            If Contribuinte <> Nothing Then
                TxtContribuinte.Text = Contribuinte
                CmbContribuinte.SelectedValue = Contribuinte
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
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
        objExclusao_Parcelamento.ConsultaDivida(CInt(CmbContribuinte.SelectedValue), CStr(CmbSistema.SelectedValue), TxtCadastro.Text)
    End Sub

    Private Sub BtConfirma_Click(sender As Object, e As EventArgs) Handles BtConfirma.Click
        ' The checks below read WkMovimento and WkEncerrado.
        VerificaMovimento()
        Dim Resposta As String
        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If
        ' The date must be later than the closing date, so a date equal to WkEncerrado is rejected
        ' too.
        If TxtDataExclusao.Value.Date <= WkEncerrado Then
            MsgBox("Data da Exclusão Inválida, movimento encerrado!")
            Exit Sub
        End If
        ' With an empty grid nothing happens, and every key comes from the currently selected row.
        If GridItens.Rows.Count > 0 Then
            Dim WkArre As Integer = CmbContribuinte.SelectedValue
            Dim WkSist As Integer = CmbSistema.SelectedValue
            Dim WkCodi As Double = TxtCadastro.Text
            Dim WkNume As Integer = GridItens.CurrentRow.Cells("cddivida").Value
            Dim WkSubD As Integer = GridItens.CurrentRow.Cells("cdsubdivida").Value
            Dim WkEmis As Date = GridItens.CurrentRow.Cells("dataparcelamento").Value
            Dim WkVenc As Date = GridItens.CurrentRow.Cells("vencimento").Value
            Dim WkNumes As Integer = GridItens.CurrentRow.Cells("numero").Value
            ' When both the debt and the subdebt are 99, system 0 is used for the payment check
            ' and for every update below.
            If WkNume = 99 And WkSubD = 99 Then WkSist = 0
            ' A plan whose due year is lower than WkExercicio is refused, for example a due year
            ' of WkExercicio minus one.
            If Year(WkVenc) < WkExercicio Then
                MsgBox("Erro - Parcelado em exercício anterior, exclusão não efetuada!")
                Exit Sub
            End If
            If objExclusao_Parcelamento.VerificaPagamento(WkArre, WkSist, WkCodi, WkNume, WkSubD) > 0 Then
                MsgBox("Erro - Consta pagamento em alguma parcela do parcelamento!")
                Exit Sub
            End If
            ' DefaultButton2 makes No the default, so pressing Enter does not confirm.
            If MsgBox("Confirma Exclusão do Parcelamento numero: " & WkNumes & " ", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Resposta = objExclusao_Parcelamento.atualizaseq(WkSist, WkCodi, WkNume, WkSubD, WkEmis, WkNumes)
                If Resposta = "" Then
                    Resposta = objExclusao_Parcelamento.atualizafinan(WkSist, WkCodi, WkNume, WkSubD, WkEmis, WkNumes)
                    If Resposta = "" Then
                        Resposta = objExclusao_Parcelamento.atualizaParcelamento(WkNumes, TxtDataExclusao.Value)
                        ' A failure in AtualizaVinculoAgua is reported with the same Parcelamento
                        ' message as atualizaParcelamento.
                        If Resposta = "" Then Resposta = objExclusao_Parcelamento.AtualizaVinculoAgua(WkNumes, TxtDataExclusao.Value)
                        If Resposta = "" Then
                            MsgBox("Exclusão Efetuada com Sucesso!")
                            ' Re-running the query refreshes the results after the exclusion.
                            objExclusao_Parcelamento.ConsultaDivida(CInt(CmbContribuinte.SelectedValue), CStr(CmbSistema.SelectedValue), TxtCadastro.Text)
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

        End If
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' The code box also follows text typed into the combo, and conversion errors are
            ' ignored here as they are in SelectedIndexChanged.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtAdcContribuinte_Click(sender As Object, e As EventArgs) Handles BtAdcContribuinte.Click
        ' The dialog is modal, so the salvo flag it sets is read the next time the combo gets
        ' focus.
        FrmContribuinte.ShowDialog()
    End Sub
End Class
