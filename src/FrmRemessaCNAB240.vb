''' <summary>
''' Collects the options for generating a remittance file and passes them to the shared
''' dbRemessaCNAB240 instance. On load, that object fills the agreement list and returns a sequence
''' number, and the form reads the output folder from the user's saved settings. The generate button
''' checks the inputs in a fixed order, picks one option key from the radio buttons and calls
''' exportar with every field value, then reads the sequence number again. The radio handlers
''' uncheck each other and report the choice through OpcoesRa, and the KeyPress handlers reject any
''' keys that ValidaTextBox.SoNumeros does not accept.
''' </summary>
Public Class FrmRemessaCNAB240
    ''' <summary>
    ''' A single instance serves every handler, so load, export, sequence lookups and OpcoesRa all
    ''' run against the same object.
    ''' </summary>
    Protected objRemessaCNAB240 As New dbRemessaCNAB240

    Private Sub FrmRemessaCNAB240_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objRemessaCNAB240.AlimentaTipoArrecadacao() 'Popula ComboBox com os tipos de documentos Existentes
        ' The sequence number depends on the selected agreement, so it is looked up again after
        ' each export and on each selection change.
        TxtRemessa.Text = objRemessaCNAB240.BuscaSequencial(CmbArrecadacao.SelectedValue)
        ' If nothing has been saved yet, the default folder is used; Button1_Click writes the
        ' current box back under the same key.
        TxtCaminho.Text = GetSetting("BeldaTia", "Padrao", "caminho_remessa", "C:\NorlevoSoftware")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' exercicio stays 0 unless one of the assessment options is chosen, and 0 is what exportar
        ' receives for the nosso numero and movimento options.
        Dim strOpcao As String = "", exercicio As Integer = 0, checked As Integer = 1

        'Monta Opção do Arquivo para Gerar
        If CmbArrecadacao.Text = "" Then
            MsgBox("Favor Selecionar Convênio de Recebimento!")
            Exit Sub
        ElseIf TxtCadastroIni.Text <> "" Or TxtCadastroFin.Text <> "" Then
            If TxtCadastroIni.Text = "" Then
                MsgBox("Cadastro Inicial Inválido!")
                Exit Sub
            ElseIf TxtCadastroFin.Text = "" Then
                MsgBox("Cadastro Final Inválido!")
                Exit Sub
            End If
        End If

        ' The installment range follows the same both-or-neither rule and is passed on as raw
        ' text.
        If TxtParcela.Text <> "" Or TxtParcelaFinal.Text <> "" Then
            If TxtParcela.Text = "" Then
                MsgBox("Parcela Inicial Inválida!")
                TxtParcela.Focus()
                Exit Sub
            ElseIf TxtParcelaFinal.Text = "" Then
                MsgBox("Parcela Final Inválida!")
                TxtParcelaFinal.Focus()
                Exit Sub
            End If
        End If

        ' The button is disabled from here on, so each early exit below turns it back on; the
        ' exits above return before it is disabled.
        Button1.Enabled = False

        ' The folder is saved before the option checks, so it is kept even if a later check
        ' cancels the run.
        SaveSetting("BeldaTia", "Padrao", "caminho_remessa", TxtCaminho.Text)

        ' These are separate If blocks, so a later match overwrites strOpcao. For example, with
        ' both IPTU and movimento checked, the result is "movimento" while exercicio still holds
        ' the IPTU year.
        If RaLancamentoIPTU.Checked = True Then
            ' Clearing both boxes means exportar receives empty nosso numero values for this
            ' option.
            TxtNossoNumero.Text = ""
            TxtNossoNumero1.Text = ""
            strOpcao = "lanc_iptu"

            If TxtExercicio.Text = "" Then
                MsgBox("Exercicio Lançamento Obrigatório!")
                TxtExercicio.Focus()
                Button1.Enabled = True
                Exit Sub
            Else
                ' The text is converted implicitly to Integer.
                exercicio = TxtExercicio.Text
            End If
        End If

        If RaLancISSTLL.Checked = True Or RaLancTLL.Checked = True Then
            TxtNossoNumero.Text = ""
            TxtNossoNumero1.Text = ""

            If RaLancISSTLL.Checked = True Then
                strOpcao = "lanc_isstll"
            Else
                strOpcao = "lanc_tll"
            End If

            If TxtExercicio.Text = "" Then
                MsgBox("Exercicio Lançamento Obrigatório!")
                TxtExercicio.Focus()
                Button1.Enabled = True
                Exit Sub
            Else
                exercicio = TxtExercicio.Text
            End If
        End If

        If RaNossoNumero.Checked = True Then
            strOpcao = "nossonumero"

            ' Both boxes must be filled; their contents are not otherwise checked here.
            If TxtNossoNumero.Text = "" Or TxtNossoNumero1.Text = "" Then
                MsgBox("Nosso Número Inválido!")
                Button1.Enabled = True
                Exit Sub
            End If

        End If

        If RaMovimento.Checked = True Then
            strOpcao = "movimento"
        End If

        ' An empty key means no radio button matched.
        If strOpcao = "" Then
            MsgBox("Nenhum opção selecionada para geração do arquivo!")
            Button1.Enabled = True
            Exit Sub
        End If

        ' Refresh repaints the label right away, because exportar runs on the UI thread and
        ' nothing repaints until it returns.
        lblstatus.Text = "Aguarde..."
        lblstatus.Refresh()
        ' .Date removes the time from both date pickers, so exportar receives midnight of each
        ' chosen day.
        objRemessaCNAB240.exportar(CmbArrecadacao.SelectedValue, TxtNossoNumero.Text, strOpcao, exercicio, TxtCadastroIni.Text, TxtCadastroFin.Text, TxtDataMovimento.Value.Date, ChBaixa.Checked, TxtNossoNumero1.Text, ChAlteracaoVencto.Checked, TxtDataAlteracao.Value.Date, TxtCaminho.Text, ChUnica.Checked, ChValores.Checked, TxtParcela.Text, TxtParcelaFinal.Text)
        lblstatus.Text = ""
        lblstatus.Refresh()
        Button1.Enabled = True
        TxtRemessa.Text = objRemessaCNAB240.BuscaSequencial(CmbArrecadacao.SelectedValue)

    End Sub

    ''' <summary>
    ''' Despite its name, this handler is attached to TxtNossoNumero. A result of 0 from SoNumeros
    ''' marks the key as rejected, and setting Handled keeps the character out of the box.
    ''' </summary>
    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNossoNumero.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the other buttons by hand keeps a single option set for the If chain in
    ''' Button1_Click.
    ''' </summary>
    Private Sub RaLancamentoIPTU_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RaLancamentoIPTU.Click
        objRemessaCNAB240.OpcoesRa("lancamentoiptu")
        RaNossoNumero.Checked = False
        RaLancISSTLL.Checked = False
        RaLancTLL.Checked = False
        RaMovimento.Checked = False
    End Sub

    Private Sub RaNossoNumero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RaNossoNumero.Click
        objRemessaCNAB240.OpcoesRa("nossonumero")
        RaLancamentoIPTU.Checked = False
        RaLancISSTLL.Checked = False
        RaLancTLL.Checked = False
        RaMovimento.Checked = False
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastroIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastroFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This handler unchecks only these three and makes no OpcoesRa call.
    ''' </summary>
    Private Sub RaLancISSTLL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RaLancISSTLL.Click
        RaNossoNumero.Checked = False
        RaLancamentoIPTU.Checked = False
        RaMovimento.Checked = False
    End Sub

    Private Sub RaMovimento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RaMovimento.Click
        objRemessaCNAB240.OpcoesRa("movimento")
        RaNossoNumero.Checked = False
        RaLancamentoIPTU.Checked = False
        RaLancISSTLL.Checked = False
        RaLancTLL.Checked = False
    End Sub

    ''' <summary>
    ''' If the dialog is cancelled, the path is set to an empty string, and that value is saved on
    ''' the next generate click.
    ''' </summary>
    Private Sub BtLocalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtLocalizar.Click
        Dim caminho As New FolderBrowserDialog
        caminho.Description = "Favor Selecionar uma Pasta para Gravação do Arquivo!"
        caminho.RootFolder = Environment.SpecialFolder.MyComputer
        caminho.ShowNewFolderButton = True

        If caminho.ShowDialog = Windows.Forms.DialogResult.OK Then
            TxtCaminho.Text = caminho.SelectedPath
        Else
            TxtCaminho.Text = ""
        End If

    End Sub

    Private Sub TxtRemessa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRemessa.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Any exception from the lookup is discarded, which leaves the previous number in TxtRemessa.
    ''' </summary>
    Private Sub CmbArrecadacao_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbArrecadacao.SelectedIndexChanged
        Try
            TxtRemessa.Text = objRemessaCNAB240.BuscaSequencial(CmbArrecadacao.SelectedValue)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' This is the same digit filter as the other boxes, attached to TxtParcela.
    ''' </summary>
    Private Sub TxtParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
