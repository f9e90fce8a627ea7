Option Explicit On

''' <summary>
''' Handlers collect the search filters, accept only digits in the numeric boxes, keep the taxpayer
''' code box and combo in step, and hand querying, clearing and row selection to the one
''' objMaiores_Devedores instance. A search (Button1) draws a random generation code, keeps it in
''' the hidden TxtRetorno, deletes earlier rows for the user and that code, runs ConsultaDivida,
''' then trims the result by value range or by top count. Printing (Button3) needs that code,
''' because it passes user and code to the Stimulsoft report as parameters. Load must fill both
''' combos before any preset value is applied.
''' </summary>
Public Class FrmMaioresDevedores
    ''' <summary>
    ''' Created once with the form, so load, search, clear and print all work through this same
    ''' instance.
    ''' </summary>
    Protected objMaiores_Devedores As New dbMaiores_Devedores

    ''' <summary>
    ''' Asc of the key goes to ValidaTextBox.SoNumeros; a result of 0 sets Handled, so the TextBox
    ''' never gets the key. The other KeyPress handlers below use the same pattern.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' BuscaContribuinte is read the other way round: an empty result means the taxpayer exists and
    ''' its combo item is selected; any other result clears the box and puts the focus back.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        Dim cont As String
        If TxtContribuinte.Text <> "" Then
            cont = objMaiores_Devedores.BuscaContribuinte(TxtContribuinte.Text)
            If cont = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Emptying the code also deselects the combo, so box and combo never show different taxpayers.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Delete clears both; clearing the text also runs TxtContribuinte_TextChanged.
    ''' </summary>
    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Copies the combo's value back into the code box; any exception from the assignment is
    ''' swallowed, which leaves the box unchanged.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The combos are filled first so that the SelectedValue assignments below can find their
    ''' items. An empty TxtConsulta means a plain opening with a full Limpar. Otherwise its text is
    ''' used as the system value and Limpar1 runs instead, the three update boxes are forced on, and
    ''' the owner of TxtCadastro is looked up, where 0 means none. TxtConsulta is then cleared so
    ''' the preset is used only once.
    ''' </summary>
    Private Sub FrmMaioresDevedores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objMaiores_Devedores.AlimentaContribuinte()
        objMaiores_Devedores.AlimentaSistema()
        If TxtConsulta.Text = "" Then
            objMaiores_Devedores.Limpar()
        Else
            CmbSistema.SelectedValue = CInt(TxtConsulta.Text)
            objMaiores_Devedores.Limpar1()
            ChCorrecao.Checked = True
            ChMulta.Checked = True
            ChJuros.Checked = True
            Dim cont As Integer
            cont = objMaiores_Devedores.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            If cont <> 0 Then
                TxtContribuinte.Text = cont
                CmbContribuinte.SelectedValue = cont
            End If
            TxtConsulta.Text = ""
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim campo As String = ""
        Dim r As Random = New Random()
        Dim wcodigogeracao As Integer = 0

        ' Next(999) gives 0 to 998. If it returns 417, TxtRetorno shows "417" and DeletaDados,
        ' ConsultaDivida, the trimming calls and the report's wcodigogeracao all use 417.
        wcodigogeracao = r.Next(999)
        TxtRetorno.Text = wcodigogeracao

        ' Locks the filters so they match the stored result; only Button2 turns them back on.
        Frame.Enabled = False
        ' An unchecked ChCorrigido sends "valor" as the field name to the trimming calls; a
        ' checked one sends an empty string.
        If ChCorrigido.Checked = False Then
            campo = "valor"
        Else
            campo = ""
        End If
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ' Old rows for this user and code are deleted before the query, so a code drawn again does
        ' not mix two searches.
        objMaiores_Devedores.DeletaDados(WkCodUsuario, wcodigogeracao)
        ' The three literal booleans are positional, so their order must match the ConsultaDivida
        ' parameter list.
        objMaiores_Devedores.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, False, False, True, TxtVencimento.Text, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, chdivida.Checked,
                                            TxtMaioresDevedores.Text, wcodigogeracao, TxtAnoFin.Text, ChNaoCDA.Checked)
        ' A value range takes priority: if either bound differs from "0,00", for example From
        ' "100,00" and To "0,00", trimming is by range and the top count is ignored. Otherwise the
        ' top count is used, and 0 is sent when it is empty.
        If TxtValorIni.Text <> "0,00" Or TxtValorFin.Text <> "0,00" Then
            objMaiores_Devedores.DeletaDividaIntervalor(campo, TxtValorIni.Text, TxtValorFin.Text, wcodigogeracao)
        Else
            If TxtMaioresDevedores.Text <> "" Then
                objMaiores_Devedores.DeletaDivida(campo, TxtMaioresDevedores.Text, wcodigogeracao)
            Else
                objMaiores_Devedores.DeletaDivida(campo, 0, wcodigogeracao)
            End If
        End If
        ' Reached only when every call above returns normally; Frame stays disabled in either case
        ' until Button2.
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
    End Sub

    ''' <summary>
    ''' Delete clears the system; unlike the taxpayer combo, there is no linked text box to clear.
    ''' </summary>
    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Turns the filter panel back on after Button1 locked it, then resets the screen through
    ''' Limpar.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Frame.Enabled = True
        objMaiores_Devedores.Limpar()
        TxtContribuinte.Focus()
    End Sub

    ''' <summary>
    ''' Needs rows in the grid and a generation code from a search. It calls deleta first, then
    ''' loads the summary or detailed .mrt from wk_caminho_rel and points its "fonte_dados" database
    ''' at CadSis.rel_caminho.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Valor As String = ""
        Dim Correcao As String = ""
        Dim multa As String = ""
        Dim juros As String = ""
        Dim divida As String = ""
        If GridItens.Rows.Count > 0 Then
            objMaiores_Devedores.deleta()
            If TxtRetorno.Text <> "" Then
                Dim rnomes As New Stimulsoft.Report.StiReport
                If ChResumido.Checked Then
                    rnomes.Load(wk_caminho_rel & "\rel_consulta_maiores_devedores_resumido.mrt")
                Else
                    rnomes.Load(wk_caminho_rel & "\rel_consulta_maiores_devedores.mrt")
                End If
                rnomes.Dictionary.Databases.Clear()
                rnomes.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                rnomes.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
                ' Each update option is printed as S or N in the report's "atualizado" line.
                If ChCorrecao.Checked = True Then
                    Correcao = "S"
                Else
                    Correcao = "N"
                End If
                If ChMulta.Checked = True Then
                    multa = "S"
                Else
                    multa = "N"
                End If
                If ChJuros.Checked = True Then
                    juros = "S"
                Else
                    juros = "N"
                End If
                ' The period text joins "Período: 01/01/" plus Ano Ini. with "até 31/12/" plus Ano
                ' Fin., with a space between them. If only Ano Fin. is filled, the text
                ' starts at "Período: até".
                If TxtAno.Text <> "" Then
                    divida = "Período: 01/01/" & TxtAno.Text
                End If
                If TxtAnoFin.Text <> "" Then
                    If divida = "" Then divida = "Período:"
                    divida = Trim(divida & " até 31/12/" & TxtAnoFin.Text)
                End If
                If chdivida.Checked = False Then
                    rnomes.Dictionary.Variables("tipo_consulta").Value = "à Receber " & divida
                Else
                    rnomes.Dictionary.Variables("tipo_consulta").Value = "à Receber - Somente D.A " & divida
                End If
                rnomes.Dictionary.Variables("atualizado").Value = "Corre: " & Correcao & " Multa: " & multa & " Juros: " & juros & "   Valot Atualizado até: " & TxtVencimento.Text
                ' TxtRetorno still holds the number Button1 wrote, so the report reads the rows of
                ' the last search made by this user.
                rnomes("wuser") = WkCodUsuario
                rnomes("wcodigogeracao") = CInt(TxtRetorno.Text)
                rnomes.Compile()
                rnomes.Show()
            Else
                MsgBox("Erro na geração do relatório!")
            End If
        Else
            MsgBox("Dívida Não Encontrada!")
        End If
    End Sub

    ''' <summary>
    ''' Runs only when both a system and a registration are entered; a result of 0 leaves the
    ''' taxpayer as it was.
    ''' </summary>
    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" Then
            Dim cont As Integer
            cont = objMaiores_Devedores.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            If cont <> 0 Then
                TxtContribuinte.Text = cont
                CmbContribuinte.SelectedValue = cont
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is the handler wired to TxtMes.KeyPress.
    ''' </summary>
    Private Sub TxtMes_KeyPress_1(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_LostFocus(sender As Object, e As EventArgs) Handles TxtMes.LostFocus
        Try
            ' Visual Basic converts the text to a number for these comparisons. "00" or "13" is
            ' cleared with a message, while empty text throws, is caught and is kept.
            If TxtMes.Text < 1 OrElse TxtMes.Text > 12 OrElse TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", vbInformation)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' A checkbox cell stays dirty until it loses focus, so the edit is committed at once and the
    ''' seleciona value already shows the tick.
    ''' </summary>
    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Click fires after Checked has toggled, so MarcarTodos receives the new state.
    ''' </summary>
    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        objMaiores_Devedores.MarcarTodos(ch_sel.Checked)
    End Sub

    Private Sub TxtMaioresDevedores_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMaioresDevedores.KeyPress
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAnoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoFin.KeyPress
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorIni.KeyPress
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Every change goes through TextBoxMoeda. Button1 compares this text with "0,00" to decide
    ''' whether a range was entered.
    ''' </summary>
    Private Sub TxtValorIni_TextChanged(sender As Object, e As EventArgs) Handles TxtValorIni.TextChanged
        TextBoxMoeda(Me.TxtValorIni)
    End Sub

    Private Sub TxtValorFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorFin.KeyPress
        Dim press As Int16
        press = Asc(e.KeyChar)
        press = ValidaTextBox.SoNumeros(press)
        If press = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Formatted the same way as TxtValorIni, so Button1 can compare both bounds against "0,00".
    ''' </summary>
    Private Sub TxtValorFin_TextChanged(sender As Object, e As EventArgs) Handles TxtValorFin.TextChanged
        TextBoxMoeda(Me.TxtValorFin)
    End Sub
End Class
