' Drives an IPTU calculation screen. The user enters an exercise year, an initial and final
' cadastro range and an optional inscrição, and the form hands loading, calculation, deletion and
' financial generation to one dbCalculoIptu instance while DtGrid shows the results. Each cadastro
' text box is kept in step with its contributor combo in both directions. Most edits end by
' reloading the grid through AlimentaGrid with the current exercise, range and inscrição. Exercise
' years earlier than WkExercicio need a release password that depends on the day of the month
' before a calculation or a deletion can run.
Imports Stimulsoft.Report

Public Class FrmCalculoIptu

    ''' <summary>
    ''' The single instance that every handler below uses for loading the lists, filling the grid,
    ''' deleting, calculating and generating financial records.
    ''' </summary>
    Protected ObjCalculoIptu As New dbCalculoIptu
    ''' <summary>
    ''' Used here only to count inconsistency records after a calculation.
    ''' </summary>
    Protected objGeral As New dbGeral

    Private Sub FrmCalculoIptu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Resets the calculation object once when the form opens, before any exercise is entered.
        Me.ObjCalculoIptu.Limpar()
    End Sub
    ''' <summary>
    ''' Keystrokes are passed through ValidaTextBox.SoNumeros, and a returned 0 marks the key as
    ''' handled so it never reaches the box; this keeps typed input numeric for the CInt conversions
    ''' used later.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim wkret As Int16
        wkret = Asc(e.KeyChar)
        wkret = ValidaTextBox.SoNumeros(wkret)
        If wkret = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim wkRet As Int16
        wkRet = Asc(e.KeyChar)
        wkRet = ValidaTextBox.SoNumeros(wkRet)
        If wkRet = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the typed cadastro into the combo by value. Val reads the leading digits, so "123"
    ''' selects the item whose value is 123, and an empty box clears the selection with -1. The grid
    ''' is reloaded only when an exercise is present.
    ''' </summary>
    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        If TxtCadastro.Text <> "" Then
            Me.CmbContribuinte.SelectedValue = CLng(Val(TxtCadastro.Text))
        Else
            Me.CmbContribuinte.SelectedValue = -1
        End If
        If Me.TxtExercicio.Text <> "" Then
            Me.ObjCalculoIptu.AlimentaGrid(Me.DtGrid, CInt(Me.TxtExercicio.Text), Me.TxtCadastro.Text, Me.TxtCadastro1.text, Me.TxtInscricao.Text)
        End If
    End Sub
    ''' <summary>
    ''' Delete clears the selection, and SelectedIndexChanged then copies the now empty selected
    ''' value back into TxtCadastro.
    ''' </summary>
    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            Me.CmbContribuinte.SelectedIndex = -1
        End If
    End Sub
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Any exception from converting SelectedValue to text is swallowed, and TxtCadastro keeps
        ' its previous value.
        Try
            Me.TxtCadastro.Text = Me.CmbContribuinte.SelectedValue
        Catch ex As Exception
            'NADA
        End Try
    End Sub
    ''' <summary>
    ''' A new exercise reloads both contributor lists for that year, clears both combo selections
    ''' and reloads the grid, so selections from an earlier year do not carry over.
    ''' </summary>
    Private Sub TxtExercicio_LostFocus(sender As Object, e As EventArgs) Handles TxtExercicio.LostFocus
        If Not Me.TxtExercicio.Text = "" Then
            Me.ObjCalculoIptu.AlimentaCadastroIptu(CInt(Me.TxtExercicio.Text))
            Me.ObjCalculoIptu.AlimentaCadastroIptu1(CInt(Me.TxtExercicio.Text))
            Me.CmbContribuinte.SelectedValue = -1
            Me.CmbContribuinte1.SelectedValue = -1
            Me.ObjCalculoIptu.AlimentaGrid(Me.DtGrid, Me.TxtExercicio.Text, Me.TxtCadastro.Text, Me.TxtCadastro1.Text, Me.TxtInscricao.Text)
        End If
    End Sub
    ''' <summary>
    ''' Emptying the box also clears the combo, keeping the two in step.
    ''' </summary>
    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged
        If TxtCadastro.Text = "" Then
            Me.CmbContribuinte.SelectedValue = -1
        End If
    End Sub
    ''' <summary>
    ''' Runs only when an exercise is entered. It requires both ends of the range, checks the
    ''' expediente value and the back-year password, then deletes existing results, recalculates,
    ''' reloads the grid and offers an inconsistency report.
    ''' </summary>
    Private Sub BtCalcular_Click(sender As Object, e As EventArgs) Handles BtCalcular.Click
        Dim Wkexp_aliq_min_iptu As Decimal : Wkexp_aliq_min_iptu = 0
        Dim wk_count As Double : wk_count = 0
        If Not Me.TxtExercicio.Text = "" Then
            If Me.TxtCadastro.Text = "" Then
                MsgBox("Cadastro Inicial Inválido!")
                Me.TxtCadastro.Focus()
                Exit Sub
            End If
            If Me.TxtCadastro1.Text = "" Then
                MsgBox("Cadastro Final Inválido!")
                Me.TxtCadastro1.Focus()
                Exit Sub
            End If
            ' A zero result counts as a missing expediente. The default button is No, so pressing
            ' Enter cancels; if the user continues, zero is passed to Calcular.
            Wkexp_aliq_min_iptu = Me.ObjCalculoIptu.BuscaExpediente(Me.TxtExercicio.Text, 2)
            If Wkexp_aliq_min_iptu = 0 Then
                If MsgBox("Expediente não cadastrado, Continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Implicit conversion from string to Integer, which relies on the KeyPress filter
            ' keeping the text numeric.
            Dim wk_exercicio As Integer = Me.TxtExercicio.Text
            If wk_exercicio < WkExercicio Then
                If MsgBox("Exercício diferente do exercicio atual, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim wk_resp As String = InputBox("Favor digite a senha para liberação: ")
                    If wk_resp <> "" Then
                        ' The expected password is the configured SenhaLiberacao multiplied by the
                        ' current day of the month, so it changes every day. An empty answer,
                        ' which is also what InputBox returns on Cancel, is rejected by the Else
                        ' branch.
                        If wk_resp <> CStr(My.Settings.SenhaLiberacao * Now.Day) Then
                            MsgBox("Senha Inválida, operação cancelada!")
                            Exit Sub
                        End If
                    Else
                        MsgBox("Senha Inválida, operação cancelada!")
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
            ' Disabling the button and repainting the loading picture gives visible feedback
            ' before the synchronous calculation blocks the UI thread.
            Me.BtCalcular.Enabled = False
            Me.PictureCarregando.Visible = True
            Me.PictureCarregando.Refresh()
            ' Existing results for the range are deleted only when the grid currently shows rows,
            ' so Calcular runs against a cleared range whenever earlier results are on screen.
            If Me.DtGrid.Rows.Count > 0 Then
                ObjCalculoIptu.DeletaBaseIptu(CInt(Me.TxtExercicio.Text), Me.TxtCadastro.Text, Me.TxtCadastro1.Text)
            End If
            ObjCalculoIptu.Calcular(CInt(Me.TxtExercicio.Text), Me.TxtCadastro.Text, Wkexp_aliq_min_iptu, Me.TxtCadastro1.text)
            Me.ObjCalculoIptu.AlimentaGrid(Me.DtGrid, Me.TxtExercicio.Text, Me.TxtCadastro.Text, Me.TxtCadastro1.Text, Me.TxtInscricao.Text)
            Me.PictureCarregando.Visible = False
            Me.PictureCarregando.Refresh()
            Me.BtCalcular.Enabled = True
            ' The inconsistency count is taken for the whole exercise, not only for the cadastro
            ' range.
            wk_count = CDbl(Me.objGeral.ContarRegistrosInconsistencia(2, CInt(Me.TxtExercicio.Text)))
            If wk_count > 0 Then
                If MsgBox("Cálculo consta inconsistências, deseja visualizar?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The report's stored connection is replaced with one built from rel_caminho.
                    ' The user variable and the exercise parameter are set before Compile so the
                    ' compiled report sees them.
                    Dim report As New StiReport
                    report.Load(wk_caminho_rel + "\rel_calculo_inconsistencias.mrt")
                    report.Dictionary.Databases.Clear()
                    report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
                    report("exercicio") = Me.TxtExercicio.Text
                    report.Compile()
                    report.Show()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Generates financial records for the calculated range. Payment checks run only when an
    ''' initial cadastro is given: any financial payment aborts the operation, and the cadastral
    ''' payment count decides how existing financial data is handled.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim wk_resp As String = ""
        Dim wkcount As Integer
        Dim WkPagtoCadastral As Integer = 0
        Dim WkPagtoFinanceiro As Integer = 0
        Me.PictureCarregando.Visible = True
        Me.PictureCarregando.Refresh()
        If Me.DtGrid.Rows.Count > 0 Then
            If Me.TxtCadastro.Text <> "" Then

                WkPagtoFinanceiro = ObjCalculoIptu.VerificaPagtoFinanceiro(2, CInt(Me.TxtExercicio.Text), Me.TxtCadastro.Text, Me.TxtCadastro1.Text)
                If WkPagtoFinanceiro > 0 Then
                    MsgBox("Operação Cancelada!, Consta pagamento para o cadastro!")
                    Me.PictureCarregando.Visible = False
                    Me.PictureCarregando.Refresh()
                    Exit Sub
                End If
                If Me.TxtCadastro.Text <> "" Then
                    WkPagtoCadastral = ObjCalculoIptu.VerificaPagamento(2, Me.TxtCadastro.Text, CInt(Me.TxtExercicio.Text), Me.TxtCadastro1.text)
                End If
            End If
            wkcount = ObjCalculoIptu.ContaGeracaoFinanceiro(2, CInt(Me.TxtExercicio.Text), Me.TxtCadastro.Text, Me.TxtCadastro1.Text)
            ' Existing financial data is handled in three ways. With TxtCadastro filled and
            ' WkPagtoCadastral = 0, this block is skipped and the data is deleted after the final
            ' confirmation. With TxtCadastro filled and a payment found, the user is asked whether
            ' to replace it. With TxtCadastro empty, the operation is cancelled.
            If wkcount > 0 AndAlso Not (Me.TxtCadastro.Text <> "" AndAlso WkPagtoCadastral = 0) Then
                If Me.TxtCadastro.Text <> "" Then

                    If MsgBox("Deseja substituir valores no financeiro para este cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                        ObjCalculoIptu.DeletaFinan()
                    Else
                        MsgBox("Operação Cancelada!, Consta dados no financeiro!")
                        Me.PictureCarregando.Visible = False
                        Me.PictureCarregando.Refresh()
                        Exit Sub
                    End If
                Else
                    MsgBox("Operação Cancelada!, Consta dados no financeiro!")
                    Me.PictureCarregando.Visible = False
                    Me.PictureCarregando.Refresh()
                    Exit Sub
                End If
            End If
            ' The loading picture is hidden before the confirmation prompt so it is not left on
            ' screen while the dialog waits for an answer.
            Me.PictureCarregando.Visible = False
            Me.PictureCarregando.Refresh()
            If MsgBox("Confirma Geração do Financeiro?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Me.PictureCarregando.Visible = True
                Me.PictureCarregando.Refresh()
                ' This covers the case skipped at the check above: an existing financial entry for
                ' a given cadastro range with no cadastral payment is removed before generation.
                If Me.TxtCadastro.Text <> "" AndAlso WkPagtoCadastral = 0 Then
                    ObjCalculoIptu.DeletaFinan()
                End If
                Me.lblcalculo.Text = "Gerando Cadastro: "
                Me.lblcalculo.Visible = True
                Me.lblcalculo.Refresh()
                wk_resp = ObjCalculoIptu.GerarFinanceiro(Me.TxtExercicio.Text, 2, Me.TxtCadastro.Text, Me.TxtCadastro1.Text)
                Me.PictureCarregando.Visible = False
                Me.PictureCarregando.Refresh()
                ' An empty string from GerarFinanceiro means success, and only then is
                ' atualiza_gerafinan called; any other text is shown to the user as the result.
                If wk_resp = "" Then
                    ObjCalculoIptu.atualiza_gerafinan(CInt(Me.TxtExercicio.Text), 2, Me.TxtCadastro.Text, Me.TxtCadastro1.Text)
                End If
                Me.lblcalculo.Visible = True
                Me.lblcalculo.Refresh()
                If wk_resp = "" Then
                    MsgBox("Geração do Financeiro com Sucesso!")
                Else
                    MsgBox(wk_resp)
                End If
            End If
        Else
            ' Generation requires calculated rows in the grid, so an empty grid ends here without
            ' touching the financial data.
            MsgBox("Nenhum Cálculo Encontrado para Geração do Financeiro!")
        End If
        Me.PictureCarregando.Visible = False
        Me.PictureCarregando.Refresh()
    End Sub
    ''' <summary>
    ''' Deletes the calculated base for the exercise and range. The password is the day of the month
    ''' times SenhaLiberacao, compared as text. A back year with no initial cadastro is refused
    ''' outright, and a back year with an initial cadastro prompts once.
    ''' </summary>
    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click
        Dim wkcount As Integer = 0
        Dim WkSenha As String = Now.Day * My.Settings.SenhaLiberacao
        If Not Me.TxtExercicio.Text = "" Then

            If CDbl(Me.TxtExercicio.Text) < WkExercicio Then
                If Not Me.TxtCadastro.Text = "" Then
                    Dim wkSenhaDigitada As String = InputBox("Senha de Exclusão: ")
                    If wkSenhaDigitada <> WkSenha Then
                        MsgBox("Operação Cancelada!")
                        Exit Sub
                    End If
                Else
                    MsgBox("Operação Cancelada!")
                    Exit Sub
                End If
            End If
            ' With both range ends empty, a password is required before deleting; for back years
            ' this case never arrives here, because the empty initial cadastro was already refused
            ' above.
            If Me.TxtCadastro.Text = "" And Me.TxtCadastro1.text = "" Then
                Dim WkSenhab As String = InputBox("Senha de Exclusão: ")
                If WkSenhab <> Wksenha Then
                    MsgBox("Operação Cancelada!")
                    Exit Sub
                End If
            End If

            ObjCalculoIptu.DeletaBaseIptu(CInt(Me.TxtExercicio.Text), Me.TxtCadastro.Text, Me.TxtCadastro1.Text)
            Me.ObjCalculoIptu.AlimentaGrid(Me.DtGrid, Me.TxtExercicio.Text, Me.TxtCadastro.Text, Me.TxtCadastro1.Text, Me.TxtInscricao.Text)
            MsgBox("Exclusão efetuada com sucesso!")
        End If
    End Sub
    Private Sub TxtCadastro1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro1.KeyPress
        Dim wkRet As Int16
        wkRet = Asc(e.KeyChar)
        wkRet = ValidaTextBox.SoNumeros(wkRet)
        If wkRet = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Applies the same synchronisation as TxtCadastro_LostFocus to the final end of the range and
    ''' CmbContribuinte1, then reloads the grid when an exercise is set.
    ''' </summary>
    Private Sub TxtCadastro1_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro1.LostFocus
        If Me.TxtCadastro1.Text <> "" Then
            Me.CmbContribuinte1.SelectedValue = CLng(Val(Me.TxtCadastro1.Text))
        Else
            Me.CmbContribuinte1.SelectedValue = -1
        End If
        If Me.TxtExercicio.Text <> "" Then
            Me.ObjCalculoIptu.AlimentaGrid(Me.DtGrid, Me.TxtExercicio.Text, Me.TxtCadastro.Text, Me.TxtCadastro1.Text, Me.TxtInscricao.Text)
        End If
    End Sub
    Private Sub TxtCadastro1_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro1.TextChanged
        If Me.TxtCadastro1.Text = "" Then
            Me.CmbContribuinte1.SelectedValue = -1
        End If
    End Sub
    ''' <summary>
    ''' Any exception from the assignment is swallowed, so TxtCadastro1 keeps its previous value.
    ''' </summary>
    Private Sub CmbContribuinte1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte1.SelectedIndexChanged
        Try
            Me.TxtCadastro1.Text = Me.CmbContribuinte1.SelectedValue
        Catch ex As Exception
            'NADA
        End Try
    End Sub
    ''' <summary>
    ''' Typing in the combo also pushes its selected value into TxtCadastro, so the text box follows
    ''' the combo whether the user picks an item or types.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            Me.TxtCadastro.Text = Me.CmbContribuinte.SelectedValue
        Catch ex As Exception
            'NADA
        End Try
    End Sub
    ''' <summary>
    ''' Same rule for the final end of the range: the combo's selected value is copied into
    ''' TxtCadastro1, and any exception from the assignment is swallowed.
    ''' </summary>
    Private Sub CmbContribuinte1_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte1.TextChanged
        Try
            Me.TxtCadastro1.Text = Me.CmbContribuinte1.SelectedValue
        Catch ex As Exception
            'NADA
        End Try
    End Sub
    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub TxtInscricao_TextChanged(sender As Object, e As EventArgs) Handles TxtInscricao.TextChanged

    End Sub

    ''' <summary>
    ''' Leaving the inscrição filter reloads the grid when an exercise is set; the range ends are
    ''' passed along unchanged.
    ''' </summary>
    Private Sub TxtInscricao_LostFocus(sender As Object, e As EventArgs) Handles TxtInscricao.LostFocus
        If Me.TxtExercicio.Text <> "" Then
            Me.ObjCalculoIptu.AlimentaGrid(Me.DtGrid, Me.TxtExercicio.Text, Me.TxtCadastro.Text, Me.TxtCadastro1.Text, Me.TxtInscricao.Text)
        End If
    End Sub
End Class
