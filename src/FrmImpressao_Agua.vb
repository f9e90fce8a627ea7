''' <summary>
''' Collects a billing period, filters and a print order for water invoices, checks them, and asks
''' objImpressao_Agua to fill print data tagged with a random number. If that succeeds, it opens
''' FrmEmissaoBoleto with the same number. Load fills the lookup lists and restores the invoice
''' message from the per-user settings store. The generate handler writes that message back under
''' the same key, which is chosen from the executable name. Each code text box and its combo box
''' copy their value into each other, so clearing one clears the other. Numeric fields drop any key
''' that ValidaTextBox.SoNumeros maps to 0.
''' </summary>
Public Class FrmImpressao_Agua
    ''' <summary>
    ''' One instance serves load, clearing, cadastro lookup and both generation paths for the life
    ''' of the form.
    ''' </summary>
    Protected objImpressao_Agua As New dbImpressao_Agua
    Private Sub BtRequerimento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtRequerimento.Click
        Dim Ordem, Arquivo As String, aleatorio As Integer = 0
        Ordem = ""
        Arquivo = ""
        ' Year and month are always required. The anomaly code is required only once an anomaly
        ' parameter has been picked in CmbParamAnorma.
        If TxtExercicio.Text = "" Or TxtMes.Text = "" Then
            MsgBox("Exercício e Mês Obrigatório!")
            Exit Sub
        ElseIf CmbParamAnorma.Text <> "" And TxtAnormalidade.Text = "" Then
            MsgBox("Código Anormalidade Obrigatória!")
            Exit Sub
        End If

        ' Each test overwrites Ordem, so the last checked option wins. If none is checked, Ordem
        ' stays empty.
        If RaSeqEntrega.Checked = True Then Ordem = "seqe"
        If RaRuaNumero.Checked = True Then Ordem = "RuaNum"
        If RaRotaLeitura.Checked = True Then Ordem = "RotaLeitura"

        ' Filling any of the four range boxes makes all four mandatory, and the range order then
        ' replaces the radio choice. The sequence boxes are not part of this check.
        If TxtRazao.Text <> "" Or TxtRota.Text <> "" Or TxtRazao1.Text <> "" Or TxtRota1.Text <> "" Then
            If TxtRazao.Text = "" Or TxtRota.Text = "" Or TxtRazao1.Text = "" Or TxtRota1.Text = "" Then
                MsgBox("Razão\Rota\Sequencia Inicial e Final Obrigatória!")
                TxtRazao.Focus()
                Exit Sub
            Else
                Ordem = "razaorotasequencia"
            End If
        End If

        ' This tests the radio button, not Ordem, so a reader is demanded even when a filled range
        ' has already switched Ordem away from "RotaLeitura".
        If RaRotaLeitura.Checked = True And CmbCodigo_Leiturista.Text = "" Then
            MsgBox("Favor Selecionar Leiturista da Rota!")
            CmbCodigo_Leiturista.Focus()
            Exit Sub
        End If

        Dim NomeAplic As String = System.Windows.Forms.Application.ExecutablePath
        ' ".EXE" is matched in any case. For "...\agua.exe", Mid takes the four characters
        ' before the dot and gives "agua"; any other name uses the "BeldaTia" key.
        Dim intLocp As Integer = InStr(NomeAplic, ".EXE", vbTextCompare)
        If intLocp > 0 Then
            NomeAplic = Mid(NomeAplic, intLocp - 4, 4)
        End If
        ' The message is saved before generation starts, so it is kept even when generation later
        ' fails.
        If NomeAplic <> "agua" Then
            SaveSetting("BeldaTia", "Padrao", "mensagem_agua", TxtMensagem.Text)
        Else
            SaveSetting("BeldaTiaagua", "Padrao", "mensagem_agua", TxtMensagem.Text)
        End If
        ' This is re-enabled only on the normal return path below, or by BtLimpar. An exception
        ' thrown during generation leaves it disabled.
        BtRequerimento.Enabled = False
        objImpressao_Agua.DeletaDados(CadSis.WkCodUsuario)

        ' Next(999) returns 0 through 998. The same number goes to the generation calls and later
        ' becomes TxtSeqSistema, which ties the boleto form to this batch.
        Dim r As New Random
        aleatorio = r.Next(999)

        ' Generation runs on the UI thread. Refresh paints the image immediately; without it the
        ' image would not show until the handler finished.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' The route path passes the selected reader and no end range. The other path passes both
        ' start and end razão/rota/sequência.
        If Ordem = "RotaLeitura" Then
            Arquivo = objImpressao_Agua.GerarImpressaoRota(aleatorio, TxtExercicio.Text, TxtMes.Text, Ordem, TxtCadastro.Text, TxtRazao.Text, TxtRota.Text, TxtSequencia.Text, TxtCod_Logradouro.Text, CmbCodigo_Leiturista.SelectedValue, CmbParamAnorma.Text, TxtAnormalidade.Text)
            ' The sort runs only when GerarImpressaoRota returned empty, so an error text from
            ' either step decides failure.
            If Arquivo = "" Then Arquivo = objImpressao_Agua.OrdernarImpressaoRotaDupla(aleatorio)
        Else
            Arquivo = objImpressao_Agua.GerarImpressao(aleatorio, TxtExercicio.Text, TxtMes.Text, Ordem, TxtCadastro.Text, TxtRazao.Text, TxtRota.Text, TxtSequencia.Text, TxtCod_Logradouro.Text, TxtRazao1.Text, TxtRota1.Text, TxtSequencia1.Text, CmbParamAnorma.Text, TxtAnormalidade.Text)
        End If


        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        BtRequerimento.Enabled = True
        'Faturar Boleto
        If Arquivo = "" Then
            FrmEmissaoBoleto.TxtContribuinte.Text = ""
            FrmEmissaoBoleto.TxtSistema.Text = 1
            FrmEmissaoBoleto.TxtSeqSistema.Text = aleatorio
            FrmEmissaoBoleto.TxtDescricao_Debito.Text = TxtMensagem.Text
            FrmEmissaoBoleto.TxtTipo.Text = "fatura_agua"
            If ChFaturaCompleta.Checked = True Then
                FrmEmissaoBoleto.TxtOrdem.Text = "C"
            Else
                FrmEmissaoBoleto.TxtOrdem.Text = ""
            End If
            FrmEmissaoBoleto.ShowDialog()
        Else
            MsgBox("Problemas na Geração!")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' This pattern repeats in every KeyPress handler below. Asc gives the key's code, and a 0 back
    ''' from SoNumeros sets Handled so the character never reaches the box.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub
    Private Sub TxtRazao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRazao.KeyPress
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub
    Private Sub TxtRota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRota.KeyPress
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub
    Private Sub TxtSequencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSequencia.KeyPress
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub
    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The lists are filled before Limpar runs, so Limpar starts from populated lists.
    ''' </summary>
    Private Sub FrmImpressao_Agua_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objImpressao_Agua.AlimentaContribuinte()
        objImpressao_Agua.AlimentaLogradouro()
        objImpressao_Agua.AlimentaLeiturista()
        objImpressao_Agua.Limpar()

        Dim NomeAplic As String = System.Windows.Forms.Application.ExecutablePath
        Dim intLocp As Integer = InStr(NomeAplic, ".EXE", vbTextCompare)
        If intLocp > 0 Then
            NomeAplic = Mid(NomeAplic, intLocp - 4, 4)
        End If
        ' Only the exact text "Sim" in CadSis.WkAguaContrib_Usuario changes the label.
        If CadSis.WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
        End If


        ' This must choose the same key as the generate handler, or a message saved there would
        ' not come back here.
        If NomeAplic <> "agua" Then
            TxtMensagem.Text = GetSetting("BeldaTia", "Padrao", "mensagem_agua", "")
        Else
            TxtMensagem.Text = GetSetting("BeldaTiaagua", "Padrao", "mensagem_agua", "")
        End If
    End Sub
    ''' <summary>
    ''' BuscaCadastro uses the same convention: empty means the cadastro was found. Val then CLng
    ''' turns "00123" into 123 to match the combo's value. A miss clears the box and returns focus
    ''' to it.
    ''' </summary>
    Private Sub TxtCadastro_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        Dim Busca As String
        If TxtCadastro.Text <> "" Then
            Busca = objImpressao_Agua.BuscaCadastro(TxtCadastro.Text)
            If Busca = "" Then
                CmbContribuinte.SelectedValue = CLng(Val(TxtCadastro.Text))
            Else
                MsgBox("Cadastro não Encontrado!")
                TxtCadastro.Text = ""
                TxtCadastro.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Setting SelectedValue to -1 clears the combo selection whenever the code box is emptied.
    ''' </summary>
    Private Sub TxtCadastro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        If TxtCadastro.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub
    ''' <summary>
    ''' Delete clears both the combo and the code box. The emptied box then also runs its
    ''' TextChanged handler.
    ''' </summary>
    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtCadastro.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Any exception from the conversion is swallowed, which leaves the code box as it was.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtCadastro.Text = CStr(CmbContribuinte.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TxtCod_Logradouro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCod_Logradouro.KeyPress
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' No existence check is made here, unlike cadastro. An unmatched code simply leaves the combo
    ''' without a matching item.
    ''' </summary>
    Private Sub TxtCod_Logradouro_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCod_Logradouro.LostFocus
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
            TxtCod_Logradouro.Text = ""
        End If
    End Sub
    Private Sub CmbLogradouro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLogradouro.SelectedIndexChanged
        Try
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Comparing the text with numbers converts it to Double. For example, "13" and "0" are cleared
    ''' with a message. Empty or non-numeric text throws, the Catch ignores it, and the text stays
    ''' as typed.
    ''' </summary>
    Private Sub TxtMes_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            If TxtMes.Text < 1 Or TxtMes.Text > 12 Or TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Re-enabling covers a run that ended with the generate button still disabled.
    ''' </summary>
    Private Sub BtLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtLimpar.Click
        BtRequerimento.Enabled = True
        objImpressao_Agua.Limpar()
    End Sub
    Private Sub TxtExercicio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtExercicio.TextChanged

    End Sub
    Private Sub TxtRazao_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRazao.TextChanged

    End Sub
    Private Sub TxtRazao1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRazao1.KeyPress
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub
    Private Sub TxtRota1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRota1.KeyPress
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub
    Private Sub TxtSequencia1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSequencia1.KeyPress
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub
    Private Sub TxtAnormalidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnormalidade.KeyPress
        Dim CarExercicio As Short
        CarExercicio = Asc(e.KeyChar)
        CarExercicio = ValidaTextBox.SoNumeros(CarExercicio)
        If CarExercicio = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The code is read after the dialog closes, whatever DialogResult it returned, and before the
    ''' dialog is disposed.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim Fpesq As New FrmPesquisaAgua
        Dim res As DialogResult = Fpesq.ShowDialog()
        Dim cod As String = Fpesq.codContribA
        Fpesq.Dispose()

        ' In VB, a Nothing string compares equal to "", so both tests catch a search that returned
        ' no code.
        If (cod = Nothing) Or (cod = "") Then
            TxtCadastro.Focus()
            Exit Sub
        End If

        ' Setting the combo can fire SelectedIndexChanged and write a normalized code. The next
        ' line then puts back the exact text that was returned.
        CmbContribuinte.SelectedValue = CLng(Val(cod))
        TxtCadastro.Text = cod
    End Sub
End Class
