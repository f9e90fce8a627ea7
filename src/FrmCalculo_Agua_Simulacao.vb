' Drives a screen that simulates the monthly water charge. The user enters an exercise and a month
' plus optional filters (cadastro, street code, razão, rota), and those values refresh DtGrid
' through the shared dbCalculo_Agua helper. The cadastro box is kept in step with CmbContribuinte,
' and the street-code box with CmbLogradouro, in both directions. BtIncluir runs CalcularAgua and
' BtDeletar removes records; both require exercise and month and use the same filter values as the
' grid. Every AlimentaGrid call passes the same seven arguments in the same order, so listing,
' calculating and deleting act on one selection.
Imports Arrecadacao.Utils

Public Class FrmCalculo_Agua_Simulacao

    ''' <summary>
    ''' Single helper instance shared by every handler; grid loading, calculation, payment check and
    ''' deletion all go through it.
    ''' </summary>
    Protected dbCalculo_Agua As New dbCalculo_Agua_Simulacao


    Private Sub FrmCalculo_Agua_Simulacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Called in this order on load, before the caption check below.
        dbCalculo_Agua.AlimentaCadastroAgua()
        dbCalculo_Agua.AlimentaLogradouro()
        dbCalculo_Agua.Limpar()
        ' A system-wide flag equal to "Sim" switches the contributor label to the
        ' user/compromissário wording; any other value keeps the designer caption.
        If CadSis.WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress

        ' A zero result from SoNumeros marks the key as rejected, and setting e.Handled discards
        ' it; the other numeric boxes repeat this pattern.
        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True

    End Sub


    Private Sub TxtRazao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRazao.KeyPress
        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub

    Private Sub TxtRota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRota.KeyPress
        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        ' Val reads the leading digits, so "123abc" selects contributor 123; an empty box selects
        ' -1, which clears the combo.
        If TxtCadastro.Text <> "" Then
            CmbContribuinte.SelectedValue = CLng(Val(TxtCadastro.Text))
        Else
            CmbContribuinte.SelectedValue = -1
        End If

        ' The grid is refreshed only when both exercise and month are filled, since every
        ' AlimentaGrid call needs them; the other filters may be empty.
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            dbCalculo_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, TxtCod_Logradouro.Text, TxtRazao.Text, TxtRota.Text)
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        ' Clearing the box also clears the combo; that selection change fires
        ' CmbContribuinte_SelectedIndexChanged, which writes back into this box.
        If TxtCadastro.Text = "" Then CmbContribuinte.SelectedValue = -1
    End Sub

    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        ' Delete in the combo drops its selection, which in turn empties TxtCadastro through the
        ' selection handler.
        If e.KeyCode = Keys.Delete Then

            CmbContribuinte.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged

        ' Conversion errors while copying the selected value into the text box are swallowed, so a
        ' failed sync leaves the text unchanged.
        Try
            TxtCadastro.Text = CmbContribuinte.SelectedValue

        Catch ex As Exception

        End Try


    End Sub

    Private Sub BtIncluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtIncluir.Click
        Dim Retorno As String = ""

        ' Exercise and month are mandatory; without them only the warning at the end is shown.
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then

            If MsgBox("Confirma Cálculo da Água Referente ao Exercício: " + TxtExercicio.Text + " Mês: " + TxtMes.Text + "?", MsgBoxStyle.YesNo) = vbNo Then
                Exit Sub
            End If
            ' A plain text comparison against the current exercise held in CadSis; any difference,
            ' even formatting, triggers the extra confirmation.
            If TxtExercicio.Text <> CadSis.WkExercicio Then
                If MsgBox("Exercício diferente do Exercício Atual, Continuar?", MsgBoxStyle.YesNo) = vbNo Then
                    Exit Sub
                End If
            End If
            ' An empty quantity is sent to CalcularAgua as "0" through implicit conversion.
            If TxtQuantidade.Text = "" Then
                TxtQuantidade.Text = 0
            End If

            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            ' The grid is loaded before calculating and reloaded afterwards, so the user sees the
            ' rows before and after CalcularAgua changes them.
            dbCalculo_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, TxtCod_Logradouro.Text, TxtRazao.Text, TxtRota.Text)

            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            ' Calculation date is today's date without time; the returned string is the message
            ' shown to the user at the end.
            Retorno = dbCalculo_Agua.CalcularAgua(TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, _
                                                   TxtRazao.Text, TxtRota.Text, Now.Date, TxtCod_Logradouro.Text, TxtQuantidade.Text)
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            dbCalculo_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, TxtCod_Logradouro.Text, TxtRazao.Text, TxtRota.Text)
            MsgBox(Retorno)

        Else
            MsgBox("Exercício e Mês Obrigatório para Cálculo Mensal da Água!")
        End If


    End Sub

    Private Sub TxtMes_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' Comparing the text with numbers forces conversion to Double: "13" fails the upper
            ' bound and is cleared, while non-numeric text throws and is handled in Catch.
            If TxtMes.Text < 1 OrElse TxtMes.Text > 12 OrElse TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
            ' An empty box also throws on conversion, but only non-empty text is cleared and
            ' reported, so leaving the month blank gives no message.
            If TxtMes.Text <> "" Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        End Try

        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            dbCalculo_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, TxtCod_Logradouro.Text, TxtRazao.Text, TxtRota.Text)

        End If
    End Sub

    Private Sub BtDeletar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtDeletar.Click

        Dim Retorno As String = ""
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then

            ' With no cadastro the deletion covers every record matching the other filters, so it
            ' is gated by a numeric release code instead of a payment check.
            If TxtCadastro.Text = "" Then
                Retorno = InputBox("Digite a senha para liberação da exclusão: ")
                If IsNumeric(Retorno) Then

                    ' The expected code is the current day of the month times the SenhaLiberacao
                    ' setting, so it changes daily; e.g. a setting of 7 on day 10 expects 70. The
                    ' string input is compared after implicit numeric conversion.
                    If Retorno <> (Now.Day * My.Settings.SenhaLiberacao) Then
                        MsgBox("Operação Cancelada!")
                        Exit Sub
                    End If
                Else
                    MsgBox("Senha Incorreta, Operação Cancelada!")
                    Exit Sub
                End If
            Else


                ' For a single cadastro, any positive result from VerificaPagamento blocks
                ' deletion, matching the message about payment or dívida ativa.
                If dbCalculo_Agua.VerificaPagamento(1, TxtCadastro.Text, TxtExercicio.Text, TxtMes.Text, 1, 0, 0) > 0 Then
                    MsgBox("Operação Inválida!, Consta Pagamento para o registro abaixo ou Débito esta inscrito em Dívida ativa!")

                    Exit Sub
                End If

            End If

            ' DefaultButton2 makes No the default, so pressing Enter does not delete.
            If MsgBox("Deseja Deletar os Registros Abaixo Referente ao Exercício: " + TxtExercicio.Text + " Mês: " + TxtMes.Text, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

                PictureCarregando.Visible = True
                PictureCarregando.Refresh()
                ' DeletaBaseAgua runs before DeletaFinan, and the grid is reloaded with the same
                ' filters to show what remains.
                dbCalculo_Agua.DeletaBaseAgua(TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, TxtRazao.Text, TxtRota.Text, TxtCod_Logradouro.Text)
                dbCalculo_Agua.DeletaFinan()
                PictureCarregando.Visible = False
                PictureCarregando.Refresh()
                dbCalculo_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, TxtCod_Logradouro.Text, TxtRazao.Text, TxtRota.Text)
            End If


        End If


    End Sub

    Private Sub TxtCod_Logradouro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCod_Logradouro.KeyPress
        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCod_Logradouro_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCod_Logradouro.LostFocus
        ' Only a non-empty code selects a street; clearing the box is handled by the TextChanged
        ' handler below.
        If TxtCod_Logradouro.Text <> "" Then
            CmbLogradouro.SelectedValue = CInt(Val(TxtCod_Logradouro.Text))
        End If
    End Sub

    Private Sub TxtCod_Logradouro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCod_Logradouro.TextChanged
        If TxtCod_Logradouro.Text = "" Then CmbLogradouro.SelectedValue = -1
    End Sub

    Private Sub CmbLogradouro_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbLogradouro.KeyUp
        If e.KeyCode = Keys.Delete Then

            CmbLogradouro.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbLogradouro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLogradouro.SelectedIndexChanged
        Try
            ' Unlike the text-box handlers, this reloads the grid without checking that exercise
            ' and month are filled; any exception from that call is also swallowed.
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue

            dbCalculo_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, TxtCod_Logradouro.Text, TxtRazao.Text, TxtRota.Text)
        Catch ex As Exception

        End Try


    End Sub

    Private Sub TxtRota_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRota.LostFocus
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            dbCalculo_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, TxtCod_Logradouro.Text, TxtRazao.Text, TxtRota.Text)

        End If
    End Sub

    Private Sub TxtRota_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRota.TextChanged
    End Sub

    ''' <summary>
    ''' Typing in the contributor combo also pushes its selected value into TxtCadastro, covering
    ''' edits that do not change the selected index.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try

    End Sub

    Private Sub TxtMes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMes.TextChanged

    End Sub

    Private Sub TxtRazao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRazao.LostFocus
        ' Leaving the razão box refreshes the grid with the current filters, the same rule as the
        ' rota and month boxes.
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            dbCalculo_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, TxtCod_Logradouro.Text, TxtRazao.Text, TxtRota.Text)

        End If

    End Sub


    ''' <summary>
    ''' TextBoxMoeda formats the sender's text as money on every change; the money boxes below pair
    ''' this with the same digit filter on KeyPress.
    ''' </summary>
    Private Sub TxtValorAgua_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBoxMoeda(sender)
    End Sub
    Private Sub TxtValorAgua_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub


    Private Sub TxtValorEsgoto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBoxMoeda(sender)
    End Sub
    Private Sub TxtValorEsgoto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub


    Private Sub TxtValorServico_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBoxMoeda(sender)
    End Sub
    Private Sub TxtValorServico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorMultaJuros_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBoxMoeda(sender)
    End Sub
    Private Sub TxtValorMultaJuros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub


    Private Sub TxtValorCredito_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBoxMoeda(sender)
    End Sub
    Private Sub TxtValorCredito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorExpediente_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        TextBoxMoeda(sender)
    End Sub

    Private Sub TxtValorExpediente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorTotal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        TextBoxMoeda(sender)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Re-enables the filter panel and the grid together.
        Panel1.Enabled = True
        DtGrid.Enabled = True

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim Pesquisa As New FrmPesquisaAgua
        Dim Retorno As DialogResult

        ' The search dialog is shown modally; its codContribA value is read after it closes and
        ' before Dispose.
        Retorno = Pesquisa.ShowDialog()
        Dim Cadastro As String = Pesquisa.codContribA
        Pesquisa.Dispose()

        Select Case Cadastro

            ' No code chosen returns focus to the cadastro box; otherwise the code fills both the
            ' box and the contributor combo.
            Case Is = Nothing, Is = ""
                TxtCadastro.Focus()
            Case Else
                TxtCadastro.Text = Cadastro
                CmbContribuinte.SelectedValue = CLng(Val(Cadastro))
        End Select
    End Sub

    Private Sub TxtQuantidade_TextChanged(sender As Object, e As EventArgs) Handles TxtQuantidade.TextChanged
    End Sub

    Private Sub TxtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtQuantidade.KeyPress
        ' Quantity accepts the same keys as the other numeric boxes; an empty value is turned into
        ' 0 when calculating.
        Dim Wk As Short
        Wk = Asc(e.KeyChar)
        Wk = SoNumeros(Wk)
        If Wk = 0 Then e.Handled = True
    End Sub
End Class
