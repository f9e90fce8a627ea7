''' <summary>
''' Every filter, search, selection and reversal action goes through objParcelamentoEstorno. The
''' handlers here only limit what can be typed and pass the filter boxes' raw text along.
''' </summary>
Public Class FrmParcelamentoEstornoMassa

    ''' <summary>
    ''' One instance lives as long as the form and is shared by every handler. ContarSelecao,
    ''' marcartodos and Estornar take no grid or filter arguments, so they work on whatever this
    ''' object holds.
    ''' </summary>
    Protected objParcelamentoEstorno As New dbParcelamentoEstornoMassa
    Private Sub TxtDataInicial_TextChanged(sender As Object, e As EventArgs) Handles TxtDataInicial.TextChanged

    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for a key that is not accepted, and setting Handled stops that key.
    ''' KeyPress runs before the character is inserted. With "01" in the box, pressing 0 first
    ''' appends "/" and moves the caret to the end, then the digit lands there, giving "01/0". The
    ''' same happens at length 5: "01/02" becomes "01/02/".
    ''' </summary>
    Private Sub TxtDataInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataInicial.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataInicial.Text) = 2 Or Len(TxtDataInicial.Text) = 5) And tecla <> Keys.Back And tecla <> 0 Then
            TxtDataInicial.Text = TxtDataInicial.Text & "/"
            TxtDataInicial.SelectionStart = Len(TxtDataInicial.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' The date is checked only when focus leaves the box, so a half-typed date is never checked
    ''' keystroke by keystroke.
    ''' </summary>
    Private Sub TxtDataInicial_LostFocus(sender As Object, e As EventArgs) Handles TxtDataInicial.LostFocus
        ValidaData(TxtDataInicial, TxtDataInicial.Text)
    End Sub

    Private Sub TxtDataFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtDataFinal.TextChanged

    End Sub

    ''' <summary>
    ''' Same logic as the initial-date handler; a change to one should be made to both.
    ''' </summary>
    Private Sub TxtDataFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFinal.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataFinal.Text) = 2 Or Len(TxtDataFinal.Text) = 5) And tecla <> Keys.Back And tecla <> 0 Then
            TxtDataFinal.Text = TxtDataFinal.Text & "/"
            TxtDataFinal.SelectionStart = Len(TxtDataFinal.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFinal_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFinal.LostFocus
        ValidaData(TxtDataFinal, TxtDataFinal.Text)
    End Sub

    Private Sub TxtParcelamentoIni_TextChanged(sender As Object, e As EventArgs) Handles TxtParcelamentoIni.TextChanged

    End Sub

    ''' <summary>
    ''' Digits only, with no separator insertion, unlike the date boxes.
    ''' </summary>
    Private Sub TxtParcelamentoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcelamentoIni.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcelamentoFin_TextChanged(sender As Object, e As EventArgs) Handles TxtParcelamentoFin.TextChanged

    End Sub

    Private Sub TxtParcelamentoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcelamentoFin.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' DialogResult is stored but not used. The chosen code and name are read whether the dialog
    ''' was confirmed or not. An empty code leaves both boxes as they were and sends focus back to
    ''' the code box.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click


        Dim FrmPesquisa As New FrmPesquisaContribuinte
        Dim result As DialogResult
        Dim codcontrib, nomeContrib As String
        nomeContrib = ""

        result = FrmPesquisa.ShowDialog()
        codcontrib = FrmPesquisa.codContrib
        nomeContrib = FrmPesquisa.nomeContrib
        FrmPesquisa.Dispose()
        If codcontrib = Nothing Or codcontrib = "" Then
            TxtContribuinte.Focus()
        Else
            TxtContribuinte.Text = codcontrib
            TxtDescricaoContribuinte.Text = nomeContrib
        End If

    End Sub

    ''' <summary>
    ''' Limpar runs once, before any search can be made.
    ''' </summary>
    Private Sub FrmParcelamentoEstornoMassa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objParcelamentoEstorno.Limpar()
    End Sub

    ''' <summary>
    ''' Every box is sent as plain text, so an empty box reaches AlimentaGrid as "". The date boxes
    ''' start as "99/99/9999" from the designer.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        objParcelamentoEstorno.AlimentaGrid(GridContribuinte, GridView1, TxtDataInicial.Text, TxtDataFinal.Text, TxtParcelamentoIni.Text, TxtParcelamentoFin.Text, TxtContribuinte.Text, TxtAtraso.Text, TxtSistema.Text)
    End Sub

    ''' <summary>
    ''' Clearing the code also clears the shown name, so a name never stays next to an empty code.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            TxtDescricaoContribuinte.Text = ""
        End If
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' A digit string larger than Integer allows is treated as an unknown code. Nothing limits the length, since
    ''' MaxLength is 0. An empty name from the lookup clears the code, and that in turn clears the
    ''' name through TextChanged.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        Dim varia As String
        Dim codcontrib As Integer
        If TxtContribuinte.Text <> "" Then
            varia = ""
            If Integer.TryParse(TxtContribuinte.Text, codcontrib) Then
                varia = CStr(objParcelamentoEstorno.BuscaNomeContribuinte(codcontrib))
            End If
            TxtDescricaoContribuinte.Text = varia
            If TxtDescricaoContribuinte.Text = "" Then
                MsgBox("Contribuinte não cadastrado!")
                TxtContribuinte.Text = ""
            End If
        End If
    End Sub

    Private Sub ChTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChTodos.CheckedChanged

    End Sub

    ''' <summary>
    ''' Click is used instead of CheckedChanged, so only user clicks mark or unmark rows. By the
    ''' time Click fires the box has already toggled. It starts checked, so the first click passes
    ''' False.
    ''' </summary>
    Private Sub ChTodos_Click(sender As Object, e As EventArgs) Handles ChTodos.Click
        objParcelamentoEstorno.marcartodos(ChTodos.Checked)
    End Sub

    Private Sub TxtAtraso_TextChanged(sender As Object, e As EventArgs) Handles TxtAtraso.TextChanged

    End Sub

    Private Sub TxtAtraso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAtraso.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSistema_TextChanged(sender As Object, e As EventArgs) Handles TxtSistema.TextChanged

    End Sub

    Private Sub TxtSistema_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSistema.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        tecla = SoNumeros(tecla)
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The question defaults to No. Only an empty string from Estornar shows the success message,
    ''' and any other returned text is not displayed here.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim msg As String
        msg = ""
        If objParcelamentoEstorno.ContarSelecao() = 0 Then
            MsgBox("Nenhum registro selecionado para o estorno do parcelamento!")
        Else
            If MsgBox("Esta operação volta o débito origem parcelado descontando valores já pago(s) no parcelamento, Deseja Continuar?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                MsgBox("Operação Cancelada")
                Exit Sub
            End If
            msg = CStr(objParcelamentoEstorno.Estornar())
            If msg = "" Then
                MsgBox("Estorno Efetuado com Sucesso!")
            End If
        End If
    End Sub

End Class
