' Drives the selection screen for printing IPTU booklets. It keeps each cadastro text box and its
' contribuinte combo in step in both directions, and fills the combo lists from ObjImpressaoIptu
' when the exercise year loses focus or the ordering mode changes. Button1 checks the entries,
' copies every choice into text fields on the FrmEmissaoBoleto default instance, and then opens it
' modally. The year must be entered before the lists are loaded, because the loaders are passed
' TxtExercicio.Text.
Imports MySql.Data.MySqlClient

Public Class FrmImpressaoIptu

    ''' <summary>
    ''' One shared helper serves every handler, so list loading and clearing all act on the same
    ''' object.
    ''' </summary>
    Protected ObjImpressaoIptu As New dbImpressaoIptu

    Private Sub TxtExercicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' The key is suppressed whenever SoNumeros returns 0 for it; any other return lets the key
        ' through.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As System.EventArgs) Handles TxtCadastro.LostFocus
        If TxtCadastro.Text <> "" Then
            ' In logradouro order the combo is matched on the raw text; otherwise Val parses the
            ' leading digits, so "0012" selects value 12 and "12a" also selects 12.
            CmbContribuinte.SelectedValue = If(ChOrdem.Checked, CObj(TxtCadastro.Text), CLng(Val(TxtCadastro.Text)))
        Else
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As System.EventArgs) Handles TxtCadastro.TextChanged
        ' A cleared text box clears the combo too. Otherwise a stale selection would survive until
        ' LostFocus.
        If TxtCadastro.Text = "" Then CmbContribuinte.SelectedValue = -1
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' This writes the selection back into the text box, completing the round trip started
            ' by LostFocus. A SelectedValue that cannot become a string raises an exception, which
            ' is swallowed and leaves the text unchanged.
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CmbContribuinteFinal_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinteFinal.SelectedIndexChanged
        Try
            TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtCadastroFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastroFinal_LostFocus(sender As Object, e As System.EventArgs) Handles TxtCadastroFinal.LostFocus
        If TxtCadastroFinal.Text <> "" Then
            ' This mirrors TxtCadastro_LostFocus for the end of the range, with the same
            ' text-or-number choice driven by ChOrdem.
            CmbContribuinteFinal.SelectedValue = If(ChOrdem.Checked, CObj(TxtCadastroFinal.Text), CLng(Val(TxtCadastroFinal.Text)))
        Else
            CmbContribuinteFinal.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastroFinal_TextChanged(sender As Object, e As System.EventArgs) Handles TxtCadastroFinal.TextChanged
        If TxtCadastroFinal.Text = "" Then CmbContribuinteFinal.SelectedValue = -1
    End Sub

    ''' <summary>
    ''' The dialog is opened only after validation and after every field on FrmEmissaoBoleto has
    ''' been set, because that form reads its parameters from those text boxes.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim Desconto As Decimal = 0.0
        Dim Exp As Decimal = 0.0
        Dim Diferenca_Exp As Decimal = 0.0
        Dim Isento As String = ""
        Dim ModoAlteracao As String = ""
        Dim Ordem As String = ""

        If ChOrdem.Checked = True Then Ordem = "LOGRADOURO"

        ' When both order boxes are checked, QUADRA wins because it is assigned last.
        If ChOrdemQuadra.Checked = True Then Ordem = "QUADRA"

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        Else
            If ChAlteracao.Checked = True Then
                ModoAlteracao = "ALTERACAO"
            Else
                ModoAlteracao = ""
            End If

            ' The range is all-or-nothing: "10" with an empty final value is rejected, while both
            ' values empty passes with no range.
            If TxtCadastro.Text <> "" Or TxtCadastroFinal.Text <> "" Then
                If TxtCadastro.Text = "" Or TxtCadastroFinal.Text = "" Then
                    MsgBox("Cadastro Inicial e Cadastro Final Obrigatório!")
                    Exit Sub
                End If
            End If

            If ChIsento.Checked = True Then
                Isento = "S"
            Else
                Isento = ""
            End If

            FrmEmissaoBoleto.TxtContribuinte.Text = ""
            ' The system code 2 here matches the 2 passed to VerificaDesconto and
            ' VerificaExpFinanceiro below.
            FrmEmissaoBoleto.TxtSistema.Text = 2
            FrmEmissaoBoleto.TxtAno.Text = TxtExercicio.Text
            FrmEmissaoBoleto.TxtSeqSistema.Text = TxtCadastro.Text
            FrmEmissaoBoleto.TxtSeqSistemaFinal.Text = TxtCadastroFinal.Text
            FrmEmissaoBoleto.TxtCdDivida.Text = "0"
            FrmEmissaoBoleto.TxtCdSubDivida.Text = "0"
            FrmEmissaoBoleto.TxtTipoImpressao.Text = "IPTU"
            FrmEmissaoBoleto.TxtIsento.Text = Isento
            FrmEmissaoBoleto.TxtOrdem.Text = Ordem
            ' Assigning a Boolean to Text stores the string "True" or "False".
            FrmEmissaoBoleto.TxtPDF.Text = ChPDF.Checked
            FrmEmissaoBoleto.TxtParcelaUnica.Text = ChUnica.Checked
            FrmEmissaoBoleto.TxtModoAlteracao.Text = ModoAlteracao

            ' Street names are passed only in logradouro order and only when both ends are chosen;
            ' otherwise both fields are blanked.
            If ChOrdem.Checked = True And CmbContribuinte.Text <> "" And CmbContribuinteFinal.Text <> "" Then
                FrmEmissaoBoleto.TxtLogradouroInicial.Text = CmbContribuinte.Text
                FrmEmissaoBoleto.TxtLogradouroFinal.Text = CmbContribuinteFinal.Text
            Else
                FrmEmissaoBoleto.TxtLogradouroInicial.Text = ""
                FrmEmissaoBoleto.TxtLogradouroFinal.Text = ""
            End If

            If CmbCodigo_Isencao.Text <> "" Then
                FrmEmissaoBoleto.TxtCodIsento.Text = CmbCodigo_Isencao.SelectedValue
            Else
                FrmEmissaoBoleto.TxtCodIsento.Text = ""
            End If

            ' The print type comes from the first character of the mode text. A first character
            ' outside 0–4 leaves TxtTipo as it was on the reused default form instance.
            If Mid(CmbModo.Text, 1, 1) = "0" Then FrmEmissaoBoleto.TxtTipo.Text = "carne_iptu_recibo" 'Recibo
            If Mid(CmbModo.Text, 1, 1) = "1" Then FrmEmissaoBoleto.TxtTipo.Text = "carne_iptu_capa" 'Capa

            If Mid(CmbModo.Text, 1, 1) = "2" Then 'Parcelas Única / Parcelas
                'Verifica se tem desconto para o ano selecionado
                Desconto = ObjImpressaoIptu.VerificaDesconto(TxtExercicio.Text, 2)
                If Desconto > 0 Then
                    FrmEmissaoBoleto.TxtDescontoUnica.Text = Desconto
                    FrmEmissaoBoleto.TxtDescricao_Debito.Text = "Parcela Única já calculada com " & Desconto & "% de desconto."
                Else
                    FrmEmissaoBoleto.TxtDescontoUnica.Text = ""
                    FrmEmissaoBoleto.TxtDescricao_Debito.Text = ""
                End If

                'Verifica se tem diferença (Exp Financeiro)
                Exp = ObjImpressaoIptu.VerificaExpFinanceiro(TxtExercicio.Text, 2)
                If Exp > 0 Then
                    FrmEmissaoBoleto.txtExpFinanceiro.Text = Exp
                Else
                    FrmEmissaoBoleto.txtExpFinanceiro.Text = ""
                End If

                FrmEmissaoBoleto.TxtTipo.Text = "carne_iptu_parcela" 'Parcela Única / Parcelas
            End If

            ' Modes 3 and 4 fetch the same discount and difference as mode 2. Modes 0 and 1 skip
            ' these fields, so they keep whatever an earlier run left there.
            If Mid(CmbModo.Text, 1, 1) = "3" Or Mid(CmbModo.Text, 1, 1) = "4" Then 'Todos / Recibo/Capa/Parc. Única
                'Verifica se tem desconto para o ano selecionado
                Desconto = ObjImpressaoIptu.VerificaDesconto(TxtExercicio.Text, 2)
                If Desconto > 0 Then
                    FrmEmissaoBoleto.TxtDescontoUnica.Text = Desconto
                    FrmEmissaoBoleto.TxtDescricao_Debito.Text = "Parcela Única já calculada com " & Desconto & "% de desconto."
                Else
                    FrmEmissaoBoleto.TxtDescontoUnica.Text = ""
                    FrmEmissaoBoleto.TxtDescricao_Debito.Text = ""
                End If

                'Verifica se tem diferença (Exp Financeiro)
                Exp = ObjImpressaoIptu.VerificaExpFinanceiro(TxtExercicio.Text, 2)
                If Exp > 0 Then
                    FrmEmissaoBoleto.txtExpFinanceiro.Text = Exp
                Else
                    FrmEmissaoBoleto.txtExpFinanceiro.Text = ""
                End If

                FrmEmissaoBoleto.TxtTipo.Text = "carne_iptu_todos"
                ' Only mode 4 sets TxtParcela to "0", and no branch here resets it.
                If Mid(CmbModo.Text, 1, 1) = "4" Then FrmEmissaoBoleto.TxtParcela.Text = "0"
            End If

            ' ShowDialog blocks until the emission form closes.
            FrmEmissaoBoleto.ShowDialog()
        End If


    End Sub

    Private Sub FrmImpressaoIptu_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ObjImpressaoIptu.Limpar()

    End Sub

    Private Sub TxtExercicio_LostFocus(sender As Object, e As System.EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            ' The start list, the end list and the exemption codes are reloaded for the typed
            ' year, and only then is Limpar called.
            ObjImpressaoIptu.AlimentaCadastroIptu(TxtExercicio.Text) 'Contribuinte Inicial
            ObjImpressaoIptu.AlimentaCadastroIptuFinal(TxtExercicio.Text) 'Contribuinte Final
            ObjImpressaoIptu.AlimentaIsencao()
            ObjImpressaoIptu.Limpar()
        End If
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As System.EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    ''' <summary>
    ''' Typing in the combo also pushes its SelectedValue into the text box, with the same
    ''' swallowed-exception handling as the index handler.
    ''' </summary>
    Private Sub CmbContribuinteFinal_TextChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinteFinal.TextChanged
        Try
            TxtCadastroFinal.Text = CmbContribuinteFinal.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtCadastro.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ChIsento_CheckedChanged(sender As Object, e As System.EventArgs) Handles ChIsento.CheckedChanged
        ' Exempt printing locks the mode to the item at index 1 and shows the exemption code
        ' picker.
        If ChIsento.Checked = True Then
            CmbModo.SelectedIndex = 1
            CmbModo.Enabled = False
            CmbCodigo_Isencao.Visible = True
            LblIsencao.Visible = True
        Else
            CmbModo.Enabled = True
            CmbCodigo_Isencao.Visible = False
            LblIsencao.Visible = False
            ' The exemption code is cleared on uncheck, so Button1 does not pass a code that is no
            ' longer visible.
            CmbCodigo_Isencao.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCodigo_Isencao_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbCodigo_Isencao.SelectedIndexChanged

    End Sub

    Private Sub CmbCodigo_Isencao_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbCodigo_Isencao.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the code, which makes Button1 send an empty TxtCodIsento.
            CmbCodigo_Isencao.SelectedIndex = -1
        End If
    End Sub

    Private Sub ChOrdem_CheckedChanged(sender As Object, e As System.EventArgs) Handles ChOrdem.CheckedChanged
        If ChOrdem.Checked = True Then
            ' Switching order swaps both lists between street names and cadastro numbers, so that
            ' LostFocus matching and the labels agree with the list content.
            ObjImpressaoIptu.AlimentaCadastroIptuLogradouro(TxtExercicio.Text) 'Alimenta Logradouro Inicial
            ObjImpressaoIptu.AlimentaCadastroIptuFinalLogradouro(TxtExercicio.Text) 'Alimenta Logradouro Final
            ObjImpressaoIptu.LimparDados()
            Label9.Text = "Logradouro Inicial"
            Label2.Text = "Logradouro Final"
        Else
            ObjImpressaoIptu.AlimentaCadastroIptu(TxtExercicio.Text) 'Alimenta Contribuinte Inicial
            ObjImpressaoIptu.AlimentaCadastroIptuFinal(TxtExercicio.Text) 'Alimenta Contribuinte Final
            ObjImpressaoIptu.LimparDados()
            Label9.Text = "Cadastro Inicial"
            Label2.Text = "Cadastro Final"
        End If
    End Sub
End Class
