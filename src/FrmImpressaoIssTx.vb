' Windows form that collects a fiscal year, a module, a print mode and an optional range of
' registration numbers, then fills the fields of FrmEmissaoBoleto and opens it as a modal dialog.
' Each registration text box is kept in step with a contributor combo box in both directions.
' Leaving a box with a number selects the matching entry, and choosing an entry writes its value
' back into the box. The shared data object fills both combo lists at load and supplies the
' discount for the parcel mode.
Imports Arrecadacao.Utilitarios
Imports Arrecadacao.GerarCodigoBarras
Imports Arrecadacao.TRIBUTACAO.ISSQN
Public Class FrmImpressaoIssTx

    ''' <summary>
    ''' Shared by the load handler and the print button, which calls it for the discount lookup.
    ''' </summary>
    Protected ObjImpressaoIssTx As New dbImpressaoIssTx

#Region "Validações Do Usuario"
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros returns 0 for a rejected key, and marking the event handled drops that
        ' character from the box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region


    Private Sub FrmImpressaoIssTx_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Fills the start and end contributor lists that the registration boxes are matched
        ' against.
        ObjImpressaoIssTx.AlimentaCadastroIss()
        ObjImpressaoIssTx.AlimentaCadastroIssFinal()
        ObjImpressaoIssTx.Limpar()
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        ' Selects the contributor whose value equals the typed number; an empty box instead sets
        ' -1, which leaves no item selected if no entry has that value.
        If TxtCadastro.Text <> "" Then
            CmbContribuinte.SelectedValue = TxtCadastro.Text
        Else
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        ' Clearing the box clears the combo right away, without waiting for focus to leave.
        If TxtCadastro.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Failures while reading SelectedValue or putting it into the box, such as during list
        ' binding, are swallowed so the box keeps its text.
        Try
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbContribuinteFinal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinteFinal.SelectedIndexChanged
        Try
            TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCadastroFinal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastroFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastroFinal.LostFocus
        If TxtCadastroFinal.Text <> "" Then
            CmbContribuinteFinal.SelectedValue = TxtCadastroFinal.Text
        Else
            CmbContribuinteFinal.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastroFinal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastroFinal.TextChanged
        If TxtCadastroFinal.Text = "" Then
            CmbContribuinteFinal.SelectedValue = -1
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim desconto As Decimal = 0

        ' The year is the only field that is always required.
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        ' The range must have both bounds or neither, so a start of 10 with a blank end is
        ' rejected.
        If TxtCadastro.Text <> "" Or TxtCadastroFinal.Text <> "" Then
            If TxtCadastro.Text = "" Or TxtCadastroFinal.Text = "" Then
                MsgBox("Cadastro Inicial e Cadastro Final Obrigatório!")
                Exit Sub
            End If
        End If

        FrmEmissaoBoleto.TxtContribuinte.Text = ""
        ' The first character of the module text is passed as the system code.
        FrmEmissaoBoleto.TxtSistema.Text = Mid(CmbModulo.Text, 1, 1)
        FrmEmissaoBoleto.TxtAno.Text = TxtExercicio.Text
        FrmEmissaoBoleto.TxtSeqSistema.Text = TxtCadastro.Text
        FrmEmissaoBoleto.TxtSeqSistemaFinal.Text = TxtCadastroFinal.Text
        FrmEmissaoBoleto.TxtCdDivida.Text = "0"
        FrmEmissaoBoleto.TxtCdSubDivida.Text = "0"
        FrmEmissaoBoleto.TxtTipoImpressao.Text = "ISSTX"
        ' A mode whose text starts with "0" selects the cover layout, and any other mode selects
        ' the parcel layout with a discount check.
        If Mid(CmbModo.Text, 1, 1) = "0" Then
            FrmEmissaoBoleto.TxtTipo.Text = "carne_isstx_capa"
        Else
            desconto = ObjImpressaoIssTx.VerificaDesconto(TxtExercicio.Text, Mid(CmbModulo.Text, 1, 1))

            ' The discount fields are written only for a positive value; for example, 10 yields
            ' "Parcela Única já calculada com 10% de desconto."
            If desconto > 0 Then
                FrmEmissaoBoleto.TxtDescontoUnica.Text = desconto
                FrmEmissaoBoleto.TxtDescricao_Debito.Text = "Parcela Única já calculada com " & desconto & "% de desconto."
            End If

            FrmEmissaoBoleto.TxtTipo.Text = "carne_isstx_parcela"
        End If

        ' Opens modally, so this handler waits until the emission form closes.
        FrmEmissaoBoleto.ShowDialog()
    End Sub

    Private Sub CmbContribuinteFinal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinteFinal.TextChanged
        ' Mirrors the SelectedIndexChanged handler, so a change to the combo text also updates the
        ' end box.
        Try
            TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbContribuinte_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Same mirroring for the start box.
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
