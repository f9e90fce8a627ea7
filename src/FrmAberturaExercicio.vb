''' <summary>
''' Form that sets up a fiscal year (exercício) by asking one shared dbAberturaExercicio object to
''' build each group of tables, one button per group. Each click handler reads the target year from
''' lblexercicio. Some handlers also pass the base year from LblExercicioBase, a decimal index typed
''' into a TextBox, and the ChDecimais flag. Every back-end call returns a String: empty means
''' success, anything else is shown to the user. A message beginning with "10" also offers to delete
''' that year's data through the matching Excluir method. The KeyPress and TextChanged handlers
''' limit and reformat what can be typed into the year and index boxes.
''' </summary>
Public Class FrmAberturaExercicio
    ''' <summary>
    ''' One instance serves every handler, and each call runs directly on the UI thread, so the form
    ''' does not respond until the back end returns.
    ''' </summary>
    Protected objAberturaExercicio As New dbAberturaExercicio

    ''' <summary>
    ''' Builds the property (imóveis) data for the target year from the base year; an empty return
    ''' means success, otherwise the returned text is displayed.
    ''' </summary>
    Private Sub BtImoveis_Click(sender As Object, e As EventArgs) Handles BtImoveis.Click
        Dim wman As String = ""
        ' CInt throws if the year text is empty or not numeric, so both labels must hold whole
        ' numbers before any button is clicked.
        wman = objAberturaExercicio.GerarImoveis(CInt(lblexercicio.Text), CInt(LblExercicioBase.Text))
        If Not wman = "" Then
            MsgBox(wman)
        Else
            MsgBox("Operação Concluída com Sucesso!")
        End If
    End Sub

    ''' <summary>
    ''' Seeds the year fields from CadSis.WkExercicio; for example, a working year of Y gives Y for
    ''' the target year and Y-1 for the base year.
    ''' </summary>
    Private Sub FrmAberturaExercicio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblexercicio.Text = CStr(CadSis.WkExercicio)
        LblBaseItens.Text = CStr(CadSis.WkExercicio)
        ' The base year is set only here, so editing lblexercicio later does not move it; it stays
        ' one below the year present at load.
        LblExercicioBase.Text = CStr(CadSis.WkExercicio - 1)
    End Sub

    ''' <summary>
    ''' Runs three generations in a fixed order for the target year; a failure message from one step
    ''' is shown but does not stop the next step, and the closing message always appears.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim msg2 As String = ""
        msg2 = objAberturaExercicio.GerarPlanodeContas(CInt(lblexercicio.Text))
        If Not msg2 = "" Then
            MsgBox(msg2)
        End If
        msg2 = objAberturaExercicio.GerarPlanoLocal(CInt(lblexercicio.Text))
        If Not msg2 = "" Then
            MsgBox(msg2)
        End If
        ' Unlike the two calls above, the tax generation also takes the base year.
        msg2 = objAberturaExercicio.GerarTributos(CInt(lblexercicio.Text), CInt(LblExercicioBase.Text))
        If Not msg2 = "" Then
            MsgBox(msg2)
        End If
        MsgBox("Final da Operação!")
        Exit Sub
    End Sub

    Private Sub TxtIndiceTc_TextChanged(sender As Object, e As EventArgs) Handles TxtIndiceTc.TextChanged
        ' Reformats the index box on every text change so it can later be read with CDec.
        Utils.TextBoxMoedaDecimal(TxtIndiceTc)
    End Sub

    ''' <summary>
    ''' Generates construction types using the typed index and the decimals flag; CDec throws if the
    ''' index box is empty or cannot be parsed.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim msg3 As String = ""
        msg3 = objAberturaExercicio.GerarTipoConstrucao(CInt(lblexercicio.Text), CDec(TxtIndiceTc.Text), ChDecimais.Checked, CInt(LblExercicioBase.Text))
        If Not msg3 = "" Then
            MsgBox(msg3)
            ' The two-character "10" prefix is the only signal that triggers the deletion prompt;
            ' for example, "10 ..." leads to the prompt, while any other non-empty message is only
            ' displayed.
            If Mid(msg3, 1, 2) = "10" Then
                Dim wres As Integer
                ' DefaultButton2 makes "No" the default button, so pressing Enter does not delete;
                ' the MsgBoxResult is compared with vbYes.
                wres = MsgBox("Deseja excluir dados para o exercicio selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If wres = vbYes Then
                    ' The data is only deleted here and not regenerated; the user has to click the
                    ' button again to rebuild it for that year.
                    objAberturaExercicio.ExcluirTipoConstrucao(CInt(lblexercicio.Text))
                    MsgBox("Final da Operação!")
                End If
            End If
        Else
            MsgBox("Operação Concluída com Sucesso!")
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the construction-type button, applied to the IPTU sectors with their own index
    ''' box and their own delete method.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim msg3 As String = ""
        msg3 = objAberturaExercicio.GerarSetorIptu(CInt(lblexercicio.Text), CDec(TxtIndiceSetor.Text), ChDecimais.Checked, CInt(LblExercicioBase.Text))
        If Not msg3 = "" Then
            MsgBox(msg3)
            If Mid(msg3, 1, 2) = "10" Then
                Dim wres As Integer
                wres = MsgBox("Deseja excluir dados para o exercicio selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If wres = vbYes Then
                    objAberturaExercicio.ExcluirSetorIptu(CInt(lblexercicio.Text))
                    MsgBox("Final da Operação!")
                End If
            End If
        Else
            MsgBox("Operação Concluída com Sucesso!")
        End If
    End Sub

    Private Sub TxtIndiceTc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtIndiceTc.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key; setting Handled stops that character from
        ' reaching the box.
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtIndiceSetor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtIndiceSetor.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Generates fiscal items and then the web service table; the second step runs even when the
    ''' first one reports a message.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim msg As String = ""
        msg = objAberturaExercicio.GerarItensFiscal(CInt(lblexercicio.Text))
        If Not msg = "" Then
            MsgBox(msg)
        End If
        msg = ""
        msg = objAberturaExercicio.GerarWebTbServicos(CInt(lblexercicio.Text))
        If Not msg = "" Then
            MsgBox(msg)
        End If
        MsgBox("Final da Operação!")
    End Sub

    ''' <summary>
    ''' Parameters use only the target year; the "10" deletion prompt applies, and the closing
    ''' message is shown on every path.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim msg As String = ""
        msg = objAberturaExercicio.GerarParametros(CInt(lblexercicio.Text))
        If Not msg = "" Then
            MsgBox(msg)
            If Mid(msg, 1, 2) = "10" Then
                Dim wres As Integer
                wres = MsgBox("Deseja excluir dados para o exercicio selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If wres = vbYes Then
                    objAberturaExercicio.ExcluirParametros(CInt(lblexercicio.Text))
                    MsgBox("Final da Operação!")
                End If
            End If
        End If
        MsgBox("Final da Operação!")
    End Sub

    ''' <summary>
    ''' The minimum water charge table takes only the year and an index; there is no base year and
    ''' no deletion prompt.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim msg3 As String = ""
        msg3 = objAberturaExercicio.GerarCadMinimoAgua(CInt(lblexercicio.Text), CDec(TxtIndiceMinimo.Text))
        If Not msg3 = "" Then
            MsgBox(msg3)
        Else
            MsgBox("Operação Concluída com Sucesso!")
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim msg3 As String = ""
        msg3 = objAberturaExercicio.GerarCadExcesso(CInt(lblexercicio.Text), CDec(TxtIndiceExcesso.Text))
        If Not msg3 = "" Then
            MsgBox(msg3)
        Else
            MsgBox("Operação Concluída com Sucesso!")
        End If
    End Sub

    ''' <summary>
    ''' Water billing uses the "10" convention, and on confirmation it removes the billing data for
    ''' the target year.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim msg3 As String = ""
        msg3 = objAberturaExercicio.GerarCobranca(CInt(lblexercicio.Text), CDec(TxtIndiceCobranca.Text))
        If Not msg3 = "" Then
            MsgBox(msg3)
            If Mid(msg3, 1, 2) = "10" Then
                Dim wres As Integer
                wres = MsgBox("Deseja excluir dados para o exercicio selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If wres = vbYes Then
                    objAberturaExercicio.ExcluirCobrancaAgua(CInt(lblexercicio.Text))
                    MsgBox("Final da Operação!")
                End If
            End If
        Else
            MsgBox("Operação Concluída com Sucesso!")
        End If
    End Sub

    Private Sub TxtIndiceSetor_TextChanged(sender As Object, e As EventArgs) Handles TxtIndiceSetor.TextChanged
        Utils.TextBoxMoedaDecimal(TxtIndiceSetor)
    End Sub

    Private Sub TxtIndiceMinimo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtIndiceMinimo.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtIndiceMinimo_TextChanged(sender As Object, e As EventArgs) Handles TxtIndiceMinimo.TextChanged
        Utils.TextBoxMoedaDecimal(TxtIndiceMinimo)
    End Sub

    Private Sub TxtIndiceExcesso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtIndiceExcesso.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtIndiceExcesso_TextChanged(sender As Object, e As EventArgs) Handles TxtIndiceExcesso.TextChanged
        Utils.TextBoxMoedaDecimal(TxtIndiceExcesso)
    End Sub

    Private Sub TxtIndiceCobranca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtIndiceCobranca.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtIndiceCobranca_TextChanged(sender As Object, e As EventArgs) Handles TxtIndiceCobranca.TextChanged
        Utils.TextBoxMoedaDecimal(TxtIndiceCobranca)
    End Sub

    ''' <summary>
    ''' Conservation state for IPTU follows the same pattern as construction types, using its own
    ''' index box.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim msg3 As String = ""
        msg3 = objAberturaExercicio.GerarEstConserIptu(CInt(lblexercicio.Text), CDec(TxtIndiceEstConser.Text), ChDecimais.Checked, CInt(LblExercicioBase.Text))
        If Not msg3 = "" Then
            MsgBox(msg3)
            If Mid(msg3, 1, 2) = "10" Then
                Dim wres As Integer
                wres = MsgBox("Deseja excluir dados para o exercicio selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If wres = vbYes Then
                    objAberturaExercicio.ExcluirEstConserIptu(CInt(lblexercicio.Text))
                    MsgBox("Final da Operação!")
                End If
            End If
        Else
            MsgBox("Operação Concluída com Sucesso!")
        End If
        Exit Sub
    End Sub

    Private Sub TxtIndiceEstConser_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtIndiceEstConser.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtIndiceEstConser_TextChanged(sender As Object, e As EventArgs) Handles TxtIndiceEstConser.TextChanged
        Utils.TextBoxMoedaDecimal(TxtIndiceEstConser)
    End Sub

    ''' <summary>
    ''' Restricts the editable target-year field to the keys accepted by SoNumeros.
    ''' </summary>
    Private Sub lblexercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lblexercicio.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub lblexercicio_TextChanged(sender As Object, e As EventArgs) Handles lblexercicio.TextChanged

    End Sub

    ''' <summary>
    ''' Block-face sections (seção face) follow the same generate, "10"-prompt and delete flow,
    ''' using their own index.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim msg3 As String = ""
        msg3 = objAberturaExercicio.GerarSecaoFace(CInt(lblexercicio.Text), CDec(TxtIndiceSecaoFace.Text), ChDecimais.Checked, CInt(LblExercicioBase.Text))
        If Not msg3 = "" Then
            MsgBox(msg3)
            If Mid(msg3, 1, 2) = "10" Then
                Dim wres As Integer
                wres = MsgBox("Deseja excluir dados para o exercicio selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If wres = vbYes Then
                    objAberturaExercicio.ExcluirSecaoFaceIptu(CInt(lblexercicio.Text))
                    MsgBox("Final da Operação!")
                End If
            End If
        Else
            MsgBox("Operação Concluída com Sucesso!")
        End If
    End Sub

    Private Sub TxtIndiceSecaoFace_TextChanged(sender As Object, e As EventArgs) Handles TxtIndiceSecaoFace.TextChanged
        Utils.TextBoxMoedaDecimal(TxtIndiceSecaoFace)
    End Sub

    ''' <summary>
    ''' Block/street (quadra logradouro) data follows the same flow, using its own index box and
    ''' delete method.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim msg3 As String = ""
        msg3 = objAberturaExercicio.GerarQuadraLogradouro(CInt(lblexercicio.Text), CDec(TxtIndiceQuadraLogra.Text), ChDecimais.Checked, CInt(LblExercicioBase.Text))
        If Not msg3 = "" Then
            MsgBox(msg3)
            If Mid(msg3, 1, 2) = "10" Then
                Dim wres As Integer
                wres = MsgBox("Deseja excluir dados para o exercicio selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If wres = vbYes Then
                    objAberturaExercicio.ExcluirQuadraLogradouroIptu(CInt(lblexercicio.Text))
                    MsgBox("Final da Operação!")
                End If
            End If
        Else
            MsgBox("Operação Concluída com Sucesso!")
        End If
    End Sub

    ''' <summary>
    ''' Generates fines and interest for the target year only; any message is shown, followed by the
    ''' closing message.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim msg3 As String = ""
        msg3 = objAberturaExercicio.GerarMultaJuros(CInt(lblexercicio.Text))
        If Not msg3 = "" Then
            MsgBox(msg3)
        End If
        MsgBox("Final da Operação!")
    End Sub

    ''' <summary>
    ''' Generates the values for fiscal items; it has no index and no deletion prompt.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim msg3 As String = ""
        msg3 = objAberturaExercicio.GerarItensFiscalVlr(CInt(lblexercicio.Text))
        If Not msg3 = "" Then
            MsgBox(msg3)
        End If
        MsgBox("Final da Operação!")
    End Sub

    ''' <summary>
    ''' When focus leaves the year field, LblBaseItens follows the new year, but only if the field
    ''' is not empty; LblExercicioBase is left as it was.
    ''' </summary>
    Private Sub lblexercicio_LostFocus(sender As Object, e As EventArgs) Handles lblexercicio.LostFocus
        If Not lblexercicio.Text = "" Then
            LblBaseItens.Text = lblexercicio.Text
        End If
    End Sub

    Private Sub TxtIndiceQuadraLogra_TextChanged(sender As Object, e As EventArgs) Handles TxtIndiceQuadraLogra.TextChanged
        Utils.TextBoxMoedaDecimal(TxtIndiceQuadraLogra)
    End Sub

    Private Sub TxtIndiceItensFiscal_TextChanged(sender As Object, e As EventArgs) Handles TxtIndiceItensFiscal.TextChanged
        Utils.TextBoxMoedaDecimal(TxtIndiceItensFiscal)
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim msg As String = ""
        ' Updates the existing fiscal items by the typed index instead of generating them, so the
        ' test is written the other way round: an empty return reports success.
        msg = objAberturaExercicio.AtualizaItensFiscal(CInt(lblexercicio.Text), CDec(TxtIndiceItensFiscal.Text), ChDecimais.Checked)
        If msg = "" Then
            MsgBox("Operação Concluída com Sucesso!")
        Else
            MsgBox(msg)
        End If
    End Sub

    ''' <summary>
    ''' Generates the IPTU calculation items for the target year; any message is shown before the
    ''' closing message.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim msg3 As String = ""
        msg3 = objAberturaExercicio.GerarItensCalculoIPTU(CInt(lblexercicio.Text))
        If Not msg3 = "" Then
            MsgBox(msg3)
        End If
        MsgBox("Final da Operação!")
    End Sub
End Class
