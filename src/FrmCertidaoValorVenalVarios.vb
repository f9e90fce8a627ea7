Imports MySql.Data.MySqlClient

''' <summary>
''' Entry form that issues a batch of certificates for a range of registration numbers, and prints
''' the numbers saved. The data work is delegated to objCertidaoValorVenalVarios: it fills the
''' combos and fields, saves, and loads a selected record.
''' </summary>
Public Class FrmCertidaoValorVenalVarios
    Protected objCertidaoValorVenalVarios As New dbCertidaoValorVenalVarios
    ''' <summary>
    ''' Set to "N" when a new batch is started and to "" when cancelled.
    ''' </summary>
    Dim Status As String = ""
    Private Sub FrmCertidaoValorVenalVarios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objCertidaoValorVenalVarios.AlimentaContribuinte()
        objCertidaoValorVenalVarios.AlimentaContribuinteCons()
        ' The form normally opens in idle mode. If TxtCertidaoFin already has text before Load
        ' runs, the form goes straight into new-entry mode. That field is then cleared, so the old
        ' range cannot be printed.
        If TxtCertidaoFin.Text = "" Then
            objCertidaoValorVenalVarios.Limpar()
            BotaoInicio(Me.ToolBotoes, Me.Frame)
        Else
            Status = "N"
            BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
            TxtDataEmissao.Focus()
            ' AddMonths keeps the day when it can and otherwise uses the month's last day. For
            ' example, an emission date of 31 January gives a validity of 28 or 29 February.
            TxtValidade.Value = TxtDataEmissao.Value.Date.AddMonths(1)
            TxtCertidaoFin.Text = ""
        End If
    End Sub

    Private Sub TxtCod_Contrib_Requerente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCod_Contrib_Requerente.KeyPress
        ' SoNumeros returns 0 for any key it rejects. Setting Handled then stops the character
        ' from reaching the box. The other KeyPress handlers below work the same way.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCod_Contrib_Requerente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCod_Contrib_Requerente.LostFocus
        If TxtCod_Contrib_Requerente.Text <> "" Then
            ' An empty string from BuscaContribuinte means the code is accepted. Any other return
            ' rejects it and clears both the combo and the code box.
            If objCertidaoValorVenalVarios.BuscaContribuinte(CInt(TxtCod_Contrib_Requerente.Text)) = "" Then
                ' Setting SelectedValue raises the combo's change events, and those write the
                ' selected value back into this code box.
                CmbContribuinte.SelectedValue = CInt(Val(TxtCod_Contrib_Requerente.Text))
            Else
                MsgBox("Contribuinte Inválido!")
                CmbContribuinte.SelectedValue = -1
                TxtCod_Contrib_Requerente.Text = ""
                TxtCod_Contrib_Requerente.Focus()
            End If
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' SelectedValue can be Nothing or hold text that is not a number. Then CInt throws and
            ' the Catch ignores the error, so the lookup is skipped.
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidaoValorVenalVarios.BuscaContribuinte(CInt(TxtCod_Contrib_Requerente.Text))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtCod_Contrib_Requerente_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCod_Contrib_Requerente.TextChanged
        ' Clearing the code box also clears the combo selection, which keeps the two controls in
        ' step.
        If TxtCod_Contrib_Requerente.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objCertidaoValorVenalVarios.Limpar()
        BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        TxtDataEmissao.Focus()
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objCertidaoValorVenalVarios.Limpar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Dim xcall As Integer = 0
        Dim WDIR As String = ""
        Dim WDESD As String = ""
        Dim WINTD As String = ""
        ' This check runs before the empty checks. So two empty boxes, or a start and end of 100
        ' and 100, both get the interval message. A range of one registration can't be issued
        ' here.
        If TxtCadastro.Text = TxtCadastroFinal.Text Then
            MsgBox("Favor Digitar Intervalo de Cadastro para geração!")
            Exit Sub
        End If
        If CmbContribuinte.Text = "" Or TxtCod_Contrib_Requerente.Text = "" Then
            MsgBox("Requerente Obrigatório!")
            Exit Sub
        End If

        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Inicial Inválido!")
            Exit Sub
        End If
        If TxtCadastroFinal.Text = "" Then
            MsgBox("Cadastro Final Inválido!")
            Exit Sub
        End If
        ' CInt compares the values as numbers, not as text. So a start of 99 and an end of 100
        ' passes, even though "99" would sort after "100" as text.
        If CInt(TxtCadastro.Text) > CInt(TxtCadastroFinal.Text) Then
            MsgBox("Erro - Cadastro Final menor que Cadastro Inicial)")
            Exit Sub
        End If

        ' This compares the full DateTime values, time of day included. A validity on the same
        ' date as emission passes only if its time is not earlier.
        If TxtValidade.Value < TxtDataEmissao.Value Then
            MsgBox("Erro - Validade inferior a data de emissão!")
            Exit Sub
        End If

        If TxtExercicio_Base.Text = "" Then
            MsgBox("Exercício Base Obrigatório!")
            Exit Sub
        End If

        ' After this call, the code treats WkMovimento being Nothing as no open period. It also
        ' uses WkEncerrado as the last closed date.
        VerificaMovimento() 'Verificar se movimento está aberto

        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If

        ' The emission date must be strictly after WkEncerrado, so a date equal to it is rejected.
        If TxtDataEmissao.Value.Date <= WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If

        ' The save blocks the UI thread, so Refresh paints the loading image before the save
        ' starts and hides it again right after.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        WINTD = objCertidaoValorVenalVarios.Gravar(CInt(TxtExercicio.Text), CInt(TxtCod_Contrib_Requerente.Text), 2, CDbl(TxtCadastro.Text), CDbl(TxtCadastroFinal.Text), TxtDataEmissao.Value.Date, TxtValidade.Value.Date, TxtProtocolo.Text, CInt(TxtExercicio_Base.Text))
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        ' Only the exact string "Erro" counts as a failure. Any other return is treated as
        ' success.
        If WINTD = "Erro" Then
            MsgBox("Ocorreu Algum Erro de Gravação, tente novamente!")
            Exit Sub
        End If

        MsgBox("Certidões Gravada com Sucesso!")
        ' After a save the toolbar goes back to idle, but the fields are not cleared.
        BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    Private Sub CmbContribuinteCons_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinteCons.KeyUp
        ' Pressing Delete removes the contributor filter, so SelectedValue becomes Nothing for the
        ' next query.
        If e.KeyCode = Windows.Forms.Keys.Delete Then
            CmbContribuinteCons.SelectedIndex = -1
        End If
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The dates are passed as the pickers' display text, in short-date format.
        objCertidaoValorVenalVarios.AlimentaGrid(DtGrid, TxtDataInicial.Text, TxtDataFinal.Text, CmbContribuinteCons.SelectedValue)
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        MsgBox("Opção Indisponível, para consultar utilize a opção Certidao de Valor Venal - IPTU")
        Exit Sub

    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
        PainelConsulta.Visible = False
    End Sub

    Sub Carregar()
        'CARREGA INFORMAÇÕES DE ACORDO COM O ITEM SELECIONADO
        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            Dim selectedRowIndex As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If selectedRowIndex > -1 Then
                ' Val turns the first cell into a number and gives 0 for text that is not numeric.
                objCertidaoValorVenalVarios.Carregar(Val(DtGrid.Rows(selectedRowIndex).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub


    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        MsgBox("Opção Inválida nesse formulario!")
        Exit Sub
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        MsgBox("Opção Inválida nesse formulario!")
        Exit Sub
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        ' All three fields must hold text before printing. The range comes from TxtCertidaoIni and
        ' TxtCertidaoFin, and the exercise comes from TxtExercicio.
        If TxtExercicio.Text <> "" And TxtCertidaoIni.Text <> "" And TxtCertidaoFin.Text <> "" Then
            Dim report As New Stimulsoft.Report.StiReport()
            report.Load(wk_caminho_rel & "\" & "rel_certidao_valorvenal_varios.mrt")
            ' The template's own connections are removed and replaced by one database named
            ' fonte_dados, which uses the rel_caminho connection string.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
            report("certidaoini") = CInt(TxtCertidaoIni.Text)
            report("certidaofin") = CInt(TxtCertidaoFin.Text)
            ' Both exercise variables take the value shown in TxtExercicio, the exercise the batch
            ' was saved or loaded with.
            report("wexercicio") = CInt(TxtExercicio.Text)
            report("exercicio") = CInt(TxtExercicio.Text)
            ' Compile must run after the variables are set and before Show displays the preview.
            report.Compile()
            report.Show()
        Else
            MsgBox("Erro na Impressão!")
        End If
    End Sub

    Private Sub TxtExercicio_Base_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio_Base.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastroFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Label9_Click(sender As Object, e As EventArgs) Handles Label9.Click

    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged

    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Does the same as the SelectedIndexChanged handler, so typing in the combo also
            ' updates the code box. Any conversion error is ignored here as well.
            TxtCod_Contrib_Requerente.Text = CmbContribuinte.SelectedValue
            If TxtCod_Contrib_Requerente.Text <> "" Then
                objCertidaoValorVenalVarios.BuscaContribuinte(CInt(TxtCod_Contrib_Requerente.Text))
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
