''' <summary>
''' Form for recording a partial payment against a CDA, identified by exercise year and number. The
''' search button checks the year, number, payment date and amount, then has the shared
''' dbExecucaoBaixaParcial object fill the grid. Button1 then checks the dates, the receiving place
''' and the open movement, reads the updated total from LblCdaAtualizada, and requires the amount
''' paid to be below that total. It then calls Gravar and passes its result on to GravarGeracao. Key
''' handlers on the text boxes reject keys that SoNumeros returns as 0, and the date boxes insert
''' slashes as the user types.
''' </summary>
Public Class FrmExecucaoBaixaParcial
    Dim ObjExecucaoBaixaParcial As New dbExecucaoBaixaParcial

    ''' <summary>
    ''' The same form-level object is used by the grid search and the save, and on each load it
    ''' first runs AlimentaBanco and then limpar.
    ''' </summary>
    Private Sub FrmExecucaoBaixaParcial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ObjExecucaoBaixaParcial.AlimentaBanco()
        ObjExecucaoBaixaParcial.limpar()
    End Sub

    Private Sub notasGridView_CellValueChanging(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles notasGridView.CellValueChanging
        ' Runs only for edits in the first visible column. Sending arrow keys moves the focus off
        ' the edited row and back again.
        If e.Column.VisibleIndex = 0 Then
            ' The first row has no row above it, so the cursor moves down and then up; every other
            ' row moves up and then down.
            If e.RowHandle = 0 Then
                SendKeys.Send("{DOWN}")
                SendKeys.Send("{UP}")
            Else
                SendKeys.Send("{UP}")
                SendKeys.Send("{DOWN}")
            End If
        End If
    End Sub

    Private Sub buscarButton_Click(sender As Object, e As EventArgs) Handles buscarButton.Click
        If TxtAno.Text = "" Then
            MsgBox("Exercício CDA Obrigatório!")
            TxtAno.Focus()
            Exit Sub
        End If
        If TxtNumeroCDA.Text = "" Then
            MsgBox("Número da CDA Obrigatória!")
            TxtNumeroCDA.Focus()
            Exit Sub
        End If
        If TxtPagamento.Text = "" Then
            MsgBox("Data de Pagamento Obrigatória!")
            TxtPagamento.Focus()
            Exit Sub
        End If
        ' A zero amount is rejected here, before the grid search runs.
        If CDec(TxtValorPago.Text) = 0 Then
            MsgBox("Valor Pago Inválido!")
            TxtValorPago.Focus()
            Exit Sub
        End If
        ObjExecucaoBaixaParcial.ALIMENTA_GRID(notasGridControl, notasGridView, TxtAno.Text, TxtNumeroCDA.Text, TxtPagamento.Text, TxtValorPago.Text)

    End Sub

    Private Sub TxtPagamento_TextChanged(sender As Object, e As EventArgs) Handles TxtPagamento.TextChanged

    End Sub

    Private Sub TxtPagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPagamento.KeyPress
        Dim TeclaPressionada As Short
        TeclaPressionada = Asc(e.KeyChar)
        ' The code treats a return of 0 from SoNumeros as a rejected key, and marking the event
        ' handled discards that key.
        TeclaPressionada = ValidaTextBox.SoNumeros(TeclaPressionada)
        If TeclaPressionada = 0 Then
            e.Handled = True
        End If
        ' Adds a slash when the text has 2 or 5 characters, so typing 12052024 builds 12/05/2024.
        ' Backspace (8) and rejected keys are skipped. Moving the caret to the end puts the
        ' pending digit after the slash.
        If (Len(TxtPagamento.Text) = 2 Or Len(TxtPagamento.Text) = 5) And TeclaPressionada <> 8 And TeclaPressionada <> 0 Then
            TxtPagamento.Text = TxtPagamento.Text & "/"
            TxtPagamento.SelectionStart = Len(TxtPagamento.Text) + 1
        End If
    End Sub


    Private Sub TxtPagamento_LostFocus(sender As Object, e As EventArgs) Handles TxtPagamento.LostFocus
        ' Runs when the box loses focus, so a hand-typed date goes to ValidaData as well as one
        ' built by the key handler.
        CadSis.ValidaData(TxtPagamento, TxtPagamento.Text)
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        ' Picking a date in the picker overwrites whatever was typed in the payment box.
        TxtPagamento.Text = dtDataInicial.Text
    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim TeclaPressionada As Short
        TeclaPressionada = Asc(e.KeyChar)
        TeclaPressionada = ValidaTextBox.SoNumeros(TeclaPressionada)
        If TeclaPressionada = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtNumeroCDA_TextChanged(sender As Object, e As EventArgs) Handles TxtNumeroCDA.TextChanged

    End Sub

    Private Sub TxtNumeroCDA_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNumeroCDA.KeyPress
        Dim TeclaPressionada As Short
        TeclaPressionada = Asc(e.KeyChar)
        TeclaPressionada = ValidaTextBox.SoNumeros(TeclaPressionada)
        If TeclaPressionada = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorPago_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorPago.KeyPress
        Dim TeclaPressionada As Short
        TeclaPressionada = Asc(e.KeyChar)
        TeclaPressionada = ValidaTextBox.SoNumeros(TeclaPressionada)
        If TeclaPressionada = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorPago_TextChanged(sender As Object, e As EventArgs) Handles TxtValorPago.TextChanged
        ' Runs on every change, including the changes TextBoxMoeda itself makes to the box.
        Utils.TextBoxMoeda(TxtValorPago)
    End Sub


    Private Sub TxtCredito_TextChanged(sender As Object, e As EventArgs) Handles TxtCredito.TextChanged

    End Sub

    Private Sub TxtCredito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCredito.KeyPress
        Dim TeclaPressionada As Short
        TeclaPressionada = Asc(e.KeyChar)
        TeclaPressionada = ValidaTextBox.SoNumeros(TeclaPressionada)
        If TeclaPressionada = 0 Then
            e.Handled = True
        End If
        ' Same slash insertion as in the payment-date box, applied to the credit date.
        If (Len(TxtCredito.Text) = 2 Or Len(TxtCredito.Text) = 5) And TeclaPressionada <> 8 And TeclaPressionada <> 0 Then
            TxtCredito.Text = TxtCredito.Text & "/"
            TxtCredito.SelectionStart = Len(TxtCredito.Text) + 1
        End If

    End Sub

    Private Sub TxtCredito_LostFocus(sender As Object, e As EventArgs) Handles TxtCredito.LostFocus
        CadSis.ValidaData(TxtCredito, TxtCredito.Text)
    End Sub

    Private Sub DtDataCredito_ValueChanged(sender As Object, e As EventArgs) Handles DtDataCredito.ValueChanged
        TxtCredito.Text = DtDataCredito.Text
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim OK As Integer = 0
        Dim VlrPago As Decimal = 0.0
        Dim Executou As String = ""

        Dim Observ As String = ""

        If TxtCredito.Text = "" Then
            MsgBox("Data do Crédito Obrigatória!")
            TxtCredito.Focus()
            Exit Sub
        End If
        If TxtPagamento.Text = "" Then
            MsgBox("Data de Pagamento Obrigatória!")
            TxtPagamento.Focus()
            Exit Sub
        End If
        ' The credit date may equal the payment date but may not come before it.
        If CDate(TxtCredito.Text) < CDate(TxtPagamento.Text) Then
            MsgBox("Data do crédito inferior a data do pagamento!")
            Exit Sub
        End If

        If CmbBanco.Text = "" Then
            MsgBox("Favor selecionar local do recebimento!")
            CmbBanco.Focus()
            Exit Sub
        End If
        ' VerificaMovimento is called before WkMovimento and WkEncerrado are read, and a Nothing
        ' movement stops the save.
        CadSis.VerificaMovimento()
        If IsNothing(CadSis.WkMovimento) = True Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If
        ' A payment dated on or before the closing date can only go ahead if the user accepts.
        ' Then Observ becomes "S" and both dates are replaced by the current date and time.
        If CDate(TxtPagamento.Text) <= CadSis.WkEncerrado Then
            If MsgBox("Movimento Encerrado para Data de Pagamento Informada!, Deseja continuar como cancelamento da divida na data de hoje?", vbYesNo + vbDefaultButton2) = vbYes Then
                Observ = "S"
                TxtPagamento.Text = Date.Now
                TxtCredito.Text = Date.Now

            Else
                MsgBox("Operação Cancelada!")
                Exit Sub
            End If

        End If

        ' Takes the text from two characters after the first colon to the end of the label. For
        ' "Total: 150" the colon is at 6, so the copy starts at 8 with length 13 - 5 = 8, which is
        ' cut to "150".
        VlrPago = CDec(Mid(LblCdaAtualizada.Text, InStr(LblCdaAtualizada.Text, ":") + 2, Len(LblCdaAtualizada.Text) - (InStr(LblCdaAtualizada.Text, ":") - 1)))

        ' Only a partial payment is allowed, so an amount equal to or above the updated total is
        ' refused.
        If CDec(TxtValorPago.Text) >= VlrPago Then
            MsgBox("Operação não permitida!")
            Exit Sub
        End If


        ' Adds the cancellation note to the observation text, and that text is then passed to both
        ' save calls.
        If Observ = "S" Then
            TxtObservacao.Text = TxtObservacao.Text & " - PARTE DO DEBITO CANCELADO EM " & Date.Now
        End If
        ' The value returned by Gravar is converted to Integer and handed to GravarGeracao as its
        ' first argument.
        OK = CInt(ObjExecucaoBaixaParcial.Gravar(TxtAno.Text, TxtNumeroCDA.Text, TxtPagamento.Text, TxtCredito.Text, CDec(TxtValorPago.Text), VlrPago, CmbBanco.SelectedValue, TxtObservacao.Text))
        Executou = ObjExecucaoBaixaParcial.GravarGeracao(OK, TxtAno.Text, TxtNumeroCDA.Text, TxtPagamento.Text, TxtCredito.Text, CmbBanco.SelectedValue, TxtValorPago.Text, TxtObservacao.Text, Observ)

        ' The code treats an empty string from GravarGeracao as success; on success the fields are
        ' cleared with limpar.
        If Executou = "" Then
            MsgBox("Operação Concluída com Sucesso!")
            ObjExecucaoBaixaParcial.limpar()
            TxtAno.Focus()
        Else
            MsgBox("Erro na operação, operação cancelada!")
            TxtAno.Focus()
            Exit Sub
        End If
    End Sub
End Class
