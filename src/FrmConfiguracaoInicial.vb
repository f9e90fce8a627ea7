''' <summary>
''' Lets the user set and save the database connection settings (type, server, base, user, password)
''' and a report path in the per-user VB settings store, with the executable's name choosing which
''' application key is used. On load, ler fills the fields from that key. Button1 writes them back
''' to the same key and ends the program. Button2 enables a simulation panel only after a numeric
''' unlock code is entered.
''' </summary>
Public Class FrmConfiguracaoInicial

    Private Sub FrmConfiguracaoInicial_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Answering Yes runs End, which stops the whole process. No lets the form close normally.
        If MsgBox("Deseja Reiniciar o Sistema?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            End
        End If


    End Sub

    Private Sub FrmConfiguracaoInicial_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Sets a default selection before ler runs, because ler only changes the combo when
        ' settings were saved earlier.
        Me.cmbtipo.SelectedIndex = 0

        ler()

    End Sub
    Sub ler()
        Dim STip As String = ""
        Dim SIp As String = ""
        Dim SBas As String = ""
        Dim SUsu As String = ""
        Dim SSen As String = ""
        Dim sApp As String = Application.ExecutablePath
        ' InStr is case-insensitive here and returns a 1-based position. If the path has no
        ' ".EXE", sApp stays the full path and so the main key is used.
        Dim pp As Integer = InStr(1, sApp, ".EXE", CompareMethod.Text)
        If pp > 0 Then
            ' Takes the four characters before ".EXE" (e.g. "C:\Sis\arrecadacaoagua.EXE" gives
            ' "agua"); any other name selects the main "BWarrecadacao" key.
            sApp = Mid(sApp, pp - 4, 4)
        End If
        If sApp <> "agua" Then
            ' Passing 99 as the default marks a setting that was never saved. GetSetting then
            ' returns the string "99".
            STip = GetSetting("BWarrecadacao", "Padrao", "tipo", 99)

            SIp = GetSetting("BWarrecadacao", "Padrao", "ip", 99)
            SBas = GetSetting("BWarrecadacao", "Padrao", "base", 99)
            SUsu = GetSetting("BWarrecadacao", "Padrao", "usuario", 99)
            SSen = GetSetting("BWarrecadacao", "Padrao", "senha", 99)
            ' The report path is loaded whatever the saved type is.
            TxtCaminhoRel.Text = GetSetting("BWarrecadacao", "Padrao", "caminhorel", "")
        Else
            STip = GetSetting("BWarrecadacaoagua", "Padrao", "tipo", 99)

            SIp = GetSetting("BWarrecadacaoagua", "Padrao", "ip", 99)
            SBas = GetSetting("BWarrecadacaoagua", "Padrao", "base", 99)
            SUsu = GetSetting("BWarrecadacaoagua", "Padrao", "usuario", 99)
            SSen = GetSetting("BWarrecadacaoagua", "Padrao", "senha", 99)
            TxtCaminhoRel.Text = GetSetting("BWarrecadacaoagua", "Padrao", "caminhorel", "")
        End If

        ' Only a saved tipo fills the connection fields; otherwise they keep what the form already
        ' had.
        If STip <> 99 Then
            Me.cmbtipo.SelectedIndex = STip
            TxtIp.Text = SIp
            TxtBase.Text = SBas
            ' User and password go through CadSis.Crypt on save and again here on load.
            TxtUsuario.Text = CadSis.Crypt(SUsu)
            TxtSenha.Text = CadSis.Crypt(SSen)
        End If

    End Sub

    Private Sub cmbtipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbtipo.SelectedIndexChanged


    End Sub
    ''' <summary>
    ''' Leaves TxtCaminhoRel and the combo untouched.
    ''' </summary>
    Sub Limpar()
        TxtBase.Text = ""
        TxtIp.Text = ""
        TxtSenha.Text = ""
        TxtUsuario.Text = ""

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        Dim sApp As String = Application.ExecutablePath
        Dim pp As Integer = InStr(1, sApp, ".EXE", CompareMethod.Text)
        If pp > 0 Then
            ' This must pick the key the same way ler does, or saved values would not be read
            ' back.
            sApp = Mid(sApp, pp - 4, 4)
        End If
        If sApp <> "agua" Then
            ' Stored as the combo's index, which ler assigns straight back to SelectedIndex.
            SaveSetting("BWarrecadacao", "Padrao", "tipo", cmbtipo.SelectedIndex)
            SaveSetting("BWarrecadacao", "Padrao", "ip", TxtIp.Text)
            SaveSetting("BWarrecadacao", "Padrao", "base", TxtBase.Text)
            SaveSetting("BWarrecadacao", "Padrao", "usuario", CadSis.Crypt(TxtUsuario.Text))
            SaveSetting("BWarrecadacao", "Padrao", "senha", CadSis.Crypt(TxtSenha.Text))
            SaveSetting("BWarrecadacao", "Padrao", "caminhorel", TxtCaminhoRel.Text)
        Else
            SaveSetting("BWarrecadacaoagua", "Padrao", "tipo", cmbtipo.SelectedIndex)
            SaveSetting("BWarrecadacaoagua", "Padrao", "ip", TxtIp.Text)
            SaveSetting("BWarrecadacaoagua", "Padrao", "base", TxtBase.Text)
            SaveSetting("BWarrecadacaoagua", "Padrao", "usuario", CadSis.Crypt(TxtUsuario.Text))
            SaveSetting("BWarrecadacaoagua", "Padrao", "senha", CadSis.Crypt(TxtSenha.Text))
            SaveSetting("BWarrecadacaoagua", "Padrao", "caminhorel", TxtCaminhoRel.Text)
        End If


        End

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The unlock code is the day of the month times My.Settings.SenhaLiberacao.
        Dim ss As Integer = Now.Day * My.Settings.SenhaLiberacao
        Dim resposta As String = InputBox("Digite a senha de liberação: ")
        ' For example, on day 15 with SenhaLiberacao 3 the user must type 45. Cancel returns an
        ' empty string, which IsNumeric rejects, so CDbl never sees non-numeric text.
        If IsNumeric(resposta) AndAlso CDbl(resposta) = ss Then
            PainelSimulacao.Enabled = True
        End If


    End Sub
End Class
