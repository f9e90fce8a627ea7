Public Class FrmConfAutenticadora


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If cmbtipo.Text = "" Then
            MsgBox("Tipo Autenticação Inválido!")
            Exit Sub
        End If
        Dim senha = InputBox("Digite a senha de liberação: ", "", "")
        If senha <> "" Then
            If IsNumeric(senha) = True Then
                If CType(senha, Integer) = 9512 * Now.Day Then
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

        callSubApp = System.Windows.Forms.Application.ExecutablePath

        'Now the Subroutine name is to be extracted without the extension '.EXE'
        Dim pos = InStr(callSubApp, ".EXE")

        If pos > 0 Then
            callSubApp = Mid(callSubApp, pos - 4, 4)
        End If

        If callSubApp <> "agua" Then
            SaveSetting("BeldaTia", "Padrao", "autenticadora", TxtNome.Text)
            SaveSetting("BeldaTia", "Padrao", "tipoautenticacao", CStr(cmbtipo.SelectedIndex))
            SaveSetting("BeldaTia", "Padrao", "modelo", CStr(CmbModelo.SelectedIndex))
            SaveSetting("BeldaTia", "Padrao", "porta", TxtPorta.Text)
            SaveSetting("BeldaTia", "Padrao", "autentic", CStr(CmbAutenticadora.SelectedIndex))
            SaveSetting("BeldaTia", "Padrao", "salto", TxtSalto.Text)
            SaveSetting("BeldaTia", "Padrao", "idcaixa", TxtIdCaixa.Text)
            SaveSetting("BeldaTia", "Padrao", "extorno", CStr(CmbExtorno.SelectedIndex))
        Else
            SaveSetting("BeldaTiaagua", "Padrao", "autenticadora", TxtNome.Text)
            SaveSetting("BeldaTiaagua", "Padrao", "tipoautenticacao", CStr(cmbtipo.SelectedIndex))
            SaveSetting("BeldaTiaagua", "Padrao", "modelo", CStr(CmbModelo.SelectedIndex))
            SaveSetting("BeldaTiaagua", "Padrao", "porta", TxtPorta.Text)
            SaveSetting("BeldaTiaagua", "Padrao", "autentic", CStr(CmbAutenticadora.SelectedIndex))
            SaveSetting("BeldaTiaagua", "Padrao", "salto", TxtSalto.Text)
            SaveSetting("BeldaTiaagua", "Padrao", "idcaixa", TxtIdCaixa.Text)
            SaveSetting("BeldaTiaagua", "Padrao", "extorno", CStr(CmbExtorno.SelectedIndex))
        End If
        End
    End Sub

    Private Sub FrmConfAutenticadora_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim callSubApp As String

        callSubApp = System.Windows.Forms.Application.ExecutablePath

        'Now the Subroutine name is to be extracted without the extension '.EXE'
        Dim pos = InStr(callSubApp, ".EXE")

        If pos > 0 Then
            callSubApp = Mid(callSubApp, pos - 4, 4)
        End If

        If callSubApp <> "agua" Then
            TxtNome.Text = GetSetting("BeldaTia", "Padrao", "autenticadora", CStr(99))
            cmbtipo.SelectedIndex = GetSetting("BeldaTia", "Padrao", "tipoautenticacao", CStr(0))
            CmbAutenticadora.SelectedIndex = GetSetting("BeldaTia", "Padrao", "autentic", CStr(0))
            TxtSalto.Text = GetSetting("BeldaTia", "Padrao", "salto", CStr(0))
            TxtIdCaixa.Text = GetSetting("BeldaTia", "Padrao", "idcaixa", CStr(""))
            CmbExtorno.SelectedIndex = GetSetting("BeldaTia", "Padrao", "extorno", CStr(0))
            CmbModelo.SelectedIndex = GetSetting("BeldaTia", "Padrao", "modelo", CStr(0))
            TxtPorta.Text = GetSetting("BeldaTia", "Padrao", "porta", CStr(""))
        Else
            TxtNome.Text = GetSetting("BeldaTiaagua", "Padrao", "autenticadora", CStr(99))
            cmbtipo.SelectedIndex = GetSetting("BeldaTiaagua", "Padrao", "tipoautenticacao", CStr(0))
            CmbAutenticadora.SelectedIndex = GetSetting("BeldaTiaagua", "Padrao", "autentic", CStr(0))
            TxtSalto.Text = GetSetting("BeldaTiaagua", "Padrao", "salto", CStr(0))
            TxtIdCaixa.Text = GetSetting("BeldaTiaagua", "Padrao", "idcaixa", CStr(""))
            CmbExtorno.SelectedIndex = GetSetting("BeldaTiaagua", "Padrao", "extorno", CStr(0))
            CmbModelo.SelectedIndex = GetSetting("BeldaTiaagua", "Padrao", "modelo", CStr(0))
            TxtPorta.Text = GetSetting("BeldaTiaagua", "Padrao", "porta", CStr(""))
        End If
    End Sub
    Private Sub TxtSalto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSalto.KeyPress
        Dim intAsc As Short

        intAsc = Asc(e.KeyChar)
        intAsc = ValidaTextBox.SoNumeros(intAsc)
        If intAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSalto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSalto.TextChanged

    End Sub
End Class
