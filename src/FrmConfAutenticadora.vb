''' <summary>
''' Lets an operator configure the authentication device: on load it reads the device name, type,
''' model, port, jump value, cashier id and reversal option from VB registry settings, and on
''' confirmation it writes them back after a release-password check. Both handlers pick the settings
''' section the same way, from the four characters before ".EXE" in the running executable's path:
''' "agua" selects "BWarrecadacaoagua", anything else selects "BWarrecadacao". Saving and loading
''' must agree on that rule and on the key names, or values written by one will not be found by the
''' other.
''' </summary>
Public Class FrmConfAutenticadora


    ''' <summary>
    ''' Rejects an empty type first, then asks for a numeric release password; a cancelled prompt, a
    ''' non-number or a mismatch shows the same message and saves nothing. After saving, End
    ''' terminates the whole application rather than only closing the form.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If cmbtipo.Text = "" Then
            MsgBox("Tipo Autenticação Inválido!")
            Exit Sub
        End If
        Dim senha = InputBox("Digite a senha de liberação: ", "", "")
        If senha <> "" Then
            If IsNumeric(senha) = True Then
                ' The expected password changes daily: it is the stored setting multiplied by the
                ' day of the month, so a setting of 7 on the 15th requires 105.
                If CType(senha, Integer) = My.Settings.SenhaLiberacao * Now.Day Then
                    'Libera!
                Else
                    MsgBox("Operação Cancelada!")
                    Exit Sub
                End If
            Else
                MsgBox("Operação Cancelada!")
                Exit Sub
            End If
        Else
            MsgBox("Operação Cancelada!")
            Exit Sub
        End If
        Dim callSubApp As String

        ' The Load handler recomputes this value separately, so both copies of this suffix logic
        ' must stay identical.
        callSubApp = System.Windows.Forms.Application.ExecutablePath

        'Now the Subroutine name is to be extracted without the extension '.EXE'
        Dim pos = InStr(callSubApp, ".EXE", CompareMethod.Text)

        If pos > 0 Then
            ' Takes the four characters just before the extension, so "C:\bin\xagua.exe" gives
            ' "agua". When ".EXE" is not found, the full path is kept and can never equal "agua".
            callSubApp = Mid(callSubApp, pos - 4, 4)
        End If

        If callSubApp <> "agua" Then
            ' Combo boxes are stored by SelectedIndex, not by text, so reordering their items
            ' changes the meaning of saved values.
            SaveSetting("BWarrecadacao", "Padrao", "autenticadora", TxtNome.Text)
            SaveSetting("BWarrecadacao", "Padrao", "tipoautenticacao", CStr(cmbtipo.SelectedIndex))
            SaveSetting("BWarrecadacao", "Padrao", "modelo", CStr(CmbModelo.SelectedIndex))
            SaveSetting("BWarrecadacao", "Padrao", "porta", TxtPorta.Text)
            SaveSetting("BWarrecadacao", "Padrao", "autentic", CStr(CmbAutenticadora.SelectedIndex))
            SaveSetting("BWarrecadacao", "Padrao", "salto", TxtSalto.Text)
            SaveSetting("BWarrecadacao", "Padrao", "idcaixa", TxtIdCaixa.Text)
            SaveSetting("BWarrecadacao", "Padrao", "extorno", CStr(CmbExtorno.SelectedIndex))
        Else
            SaveSetting("BWarrecadacaoagua", "Padrao", "autenticadora", TxtNome.Text)
            SaveSetting("BWarrecadacaoagua", "Padrao", "tipoautenticacao", CStr(cmbtipo.SelectedIndex))
            SaveSetting("BWarrecadacaoagua", "Padrao", "modelo", CStr(CmbModelo.SelectedIndex))
            SaveSetting("BWarrecadacaoagua", "Padrao", "porta", TxtPorta.Text)
            SaveSetting("BWarrecadacaoagua", "Padrao", "autentic", CStr(CmbAutenticadora.SelectedIndex))
            SaveSetting("BWarrecadacaoagua", "Padrao", "salto", TxtSalto.Text)
            SaveSetting("BWarrecadacaoagua", "Padrao", "idcaixa", TxtIdCaixa.Text)
            SaveSetting("BWarrecadacaoagua", "Padrao", "extorno", CStr(CmbExtorno.SelectedIndex))
        End If
        End
    End Sub

    Private Sub FrmConfAutenticadora_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim callSubApp As String

        callSubApp = System.Windows.Forms.Application.ExecutablePath

        'Now the Subroutine name is to be extracted without the extension '.EXE'
        Dim pos = InStr(callSubApp, ".EXE", CompareMethod.Text)

        If pos > 0 Then
            callSubApp = Mid(callSubApp, pos - 4, 4)
        End If

        If callSubApp <> "agua" Then
            ' Defaults apply when a key was never saved: "99" for the name, index 0 for the combo
            ' boxes, and empty for the cashier id and port. The stored strings are converted
            ' implicitly when assigned to SelectedIndex.
            TxtNome.Text = GetSetting("BWarrecadacao", "Padrao", "autenticadora", CStr(99))
            cmbtipo.SelectedIndex = GetSetting("BWarrecadacao", "Padrao", "tipoautenticacao", CStr(0))
            CmbAutenticadora.SelectedIndex = GetSetting("BWarrecadacao", "Padrao", "autentic", CStr(0))
            TxtSalto.Text = GetSetting("BWarrecadacao", "Padrao", "salto", CStr(0))
            TxtIdCaixa.Text = GetSetting("BWarrecadacao", "Padrao", "idcaixa", "")
            CmbExtorno.SelectedIndex = GetSetting("BWarrecadacao", "Padrao", "extorno", CStr(0))
            CmbModelo.SelectedIndex = GetSetting("BWarrecadacao", "Padrao", "modelo", CStr(0))
            TxtPorta.Text = GetSetting("BWarrecadacao", "Padrao", "porta", "")
        Else
            TxtNome.Text = GetSetting("BWarrecadacaoagua", "Padrao", "autenticadora", CStr(99))
            cmbtipo.SelectedIndex = GetSetting("BWarrecadacaoagua", "Padrao", "tipoautenticacao", CStr(0))
            CmbAutenticadora.SelectedIndex = GetSetting("BWarrecadacaoagua", "Padrao", "autentic", CStr(0))
            TxtSalto.Text = GetSetting("BWarrecadacaoagua", "Padrao", "salto", CStr(0))
            TxtIdCaixa.Text = GetSetting("BWarrecadacaoagua", "Padrao", "idcaixa", "")
            CmbExtorno.SelectedIndex = GetSetting("BWarrecadacaoagua", "Padrao", "extorno", CStr(0))
            CmbModelo.SelectedIndex = GetSetting("BWarrecadacaoagua", "Padrao", "modelo", CStr(0))
            TxtPorta.Text = GetSetting("BWarrecadacaoagua", "Padrao", "porta", "")
        End If
    End Sub
    Private Sub TxtSalto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSalto.KeyPress
        Dim intAsc As Short

        intAsc = Asc(e.KeyChar)
        ' Only a zero result matters, because it cancels the keystroke. Any other value is
        ' discarded and the original key goes through unchanged.
        intAsc = ValidaTextBox.SoNumeros(intAsc)
        If intAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSalto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSalto.TextChanged

    End Sub
End Class
