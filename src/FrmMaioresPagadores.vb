' Windows form that searches debts by taxpayer, system, registration, period, instalment, debt
' code and payment date range, and then prints a Stimulsoft report of the result. Every handler
' works through one shared dbMaiores_Pagadores object, which loads the combo lists, runs the
' queries and clears the form. Button1 draws a random run code, deletes the old rows for that user
' and code, runs the query into them and keeps the code in TxtRetorno. Button3 later passes that
' code to the report. Button1 leaves Frame disabled, and only Button2 enables it again and clears
' the form, so the filters stay locked until the user starts a new search.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

Public Class FrmMaioresPagadores
    ''' <summary>
    ''' Created with the form and shared by every handler, so the combo data, grid and clearing
    ''' routines all act on the same instance.
    ''' </summary>
    Protected objMaiores_Pagadores As New dbMaiores_Pagadores

    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' Asc gives the typed character's code; when SoNumeros returns zero, the key is marked
        ' handled and the character never reaches the box.
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only a non-empty box triggers a lookup, so leaving the field blank never shows a message.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim nome_contri As String

            nome_contri = objMaiores_Pagadores.BuscaContribuinte(TxtContribuinte.Text)
            ' An empty string from BuscaContribuinte selects the combo entry whose value is the
            ' typed number; any non-empty result shows the not-registered message, clears the box
            ' and puts focus back in it.
            If nome_contri = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub
    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        ' Emptying the box sets the combo's selected value to -1, which keeps the code box and
        ' combo in step from the text side.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub
    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        'LIMPEZA DO FORMULÁRIO    
        If e.KeyCode = Keys.Delete Then
            ' Delete clears both controls; clearing the text also raises TextChanged, which sets
            ' the combo value to -1 again.
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub
    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Any exception from writing the selected value into the text box is swallowed, so the box
        ' keeps its previous text.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub
   
    Private Sub TxtAno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub FrmMaioresPagadores_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objMaiores_Pagadores.AlimentaContribuinte()
        objMaiores_Pagadores.AlimentaSistema()
        ' A non-empty TxtConsulta carries a system code from the caller: it preselects that
        ' system, looks up the taxpayer from the current registration text, and is then emptied so
        ' a later load takes the plain Limpar path.
        If TxtConsulta.Text = "" Then
            objMaiores_Pagadores.Limpar()
        Else
            CmbSistema.SelectedValue = CInt(TxtConsulta.Text)
            objMaiores_Pagadores.Limpar1()
            Dim contri As Integer = objMaiores_Pagadores.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            ' Comparing an Integer with Nothing compares it with 0, so a lookup result of 0 counts
            ' as no taxpayer and leaves both controls untouched.
            If contri <> Nothing Then
                TxtContribuinte.Text = contri
                CmbContribuinte.SelectedValue = contri
            End If
            TxtConsulta.Text = ""
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Gera_automatica As String = ""
        Dim Gera As Random = New Random()
        Dim Numero_Grade As Integer = 0

        ' Next(999) returns 0 to 998, for example 417; that value is shown in TxtRetorno and
        ' labels this run's rows for DeletaDados, ConsultaDivida, DeletaDivida and later the
        ' report.
        Numero_Grade = Gera.Next(999)
        TxtRetorno.Text = Numero_Grade

        ' The filter frame stays disabled after the search, and only Button2 enables it again.
        Frame.Enabled = False

        PictureCarregando.Visible = True
        ' Refresh repaints the loading picture straight away, because the database calls below run
        ' on the UI thread and would block a normal repaint.
        PictureCarregando.Refresh()

        objMaiores_Pagadores.DeletaDados(WkCodUsuario, Numero_Grade)
        objMaiores_Pagadores.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, TxtMaioresDevedores.Text, Numero_Grade, TxtPagamentoIni.Value, TxtPagamentoFin.Value, TxtAnoFin.Text)

        ' With no limit typed, 0 is passed as the count to DeletaDivida; otherwise the typed
        ' number is passed, for example 10.
        If TxtMaioresDevedores.Text <> "" Then
            objMaiores_Pagadores.DeletaDivida(Gera_automatica, TxtMaioresDevedores.Text, Numero_Grade)
        Else
            objMaiores_Pagadores.DeletaDivida(Gera_automatica, 0, Numero_Grade)
        End If

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

    End Sub

    Private Sub CmbSistema_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Frame.Enabled = True
        objMaiores_Pagadores.Limpar()
        TxtContribuinte.Focus()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim cod_totalizou_sistema, cod_dados, descricao_totalizadores, contador As String : cod_totalizou_sistema = "" : cod_dados = "" : descricao_totalizadores = "" : contador = ""

        ' The report is built only when the grid has rows; deleta is called first, and the report
        ' is then loaded only if a run code exists from Button1.
        If GridItens.Rows.Count > 0 Then
            objMaiores_Pagadores.deleta()
            If TxtRetorno.Text <> "" Then
                Dim rel As StiReport = New StiReport()
                If ChResumido.Checked = True Then
                    ' The checkbox picks the summary or the detailed template, both read from the
                    ' folder in wk_caminho_rel.
                    rel.Load(wk_caminho_rel & "\rel_consulta_maiores_pagadores_resumido.mrt")
                Else
                    rel.Load(wk_caminho_rel & "\rel_consulta_maiores_pagadores.mrt")
                End If
                ' Clearing the template's databases and adding one SQL source named fonte_dados,
                ' built from rel_caminho, makes the report query the current connection rather
                ' than the one saved in the file.
                rel.Dictionary.Databases.Clear()
                rel.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
                rel.Dictionary.Variables.Item("tipo_consulta").Value = "Pagamento"
                ' Both dates are turned into text with the current culture, for example a start
                ' and end date joined by " até ".
                rel.Dictionary.Variables.Item("atualizado").Value = TxtPagamentoIni.Value.Date & " até " & TxtPagamentoFin.Value.Date

                rel("wuser") = WkCodUsuario
                ' The report parameters take the user code and the run code, so the report reads
                ' only the rows written by this user's last search.
                rel("wcodigogeracao") = CInt(TxtRetorno.Text)

                rel.Compile()
                rel.Show()
            Else
                MsgBox("Erro na geração do relatório!")
            End If
        Else
            MsgBox("Dívida Não Encontrada!")
        End If

    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        ' The taxpayer is looked up only when both a system and a registration are filled in; it
        ' fills the code box and combo just as the load path does.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" Then
            Dim contri As Integer = objMaiores_Pagadores.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            If contri <> Nothing Then
                TxtContribuinte.Text = contri
                CmbContribuinte.SelectedValue = contri
            End If
        End If
    End Sub

    Private Sub TxtMes_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' Text that is not a number, including an empty box, makes CDbl throw, and the empty
            ' Catch leaves the box as it is; a number such as 13 or 0 clears the box and shows the
            ' valid range 1 to 12.
            If CDbl(TxtMes.Text) < 1 OrElse CDbl(TxtMes.Text) > 12 OrElse CDbl(TxtMes.Text) = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Committing as soon as the cell is dirty makes a checkbox click reach the bound data at once
    ''' instead of only when the cell loses focus.
    ''' </summary>
    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty = True Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub ch_sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_sel.Click
        ' The header checkbox's new state is passed to MarcarTodos, which applies it to the grid
        ' rows.
        objMaiores_Pagadores.MarcarTodos(ch_sel.Checked)
    End Sub

    Private Sub TxtMaioresDevedores_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMaioresDevedores.KeyPress
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAnoFin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnoFin.KeyPress
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same digit-only key filter as the other numeric boxes.
    ''' </summary>
    Private Sub TxtValorIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Formatting on each text change is handed to TextBoxMoeda with the sending box.
    ''' </summary>
    Private Sub TxtValorIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBoxMoeda(sender)
    End Sub

    ''' <summary>
    ''' Same digit-only key filter, paired with the currency formatting below.
    ''' </summary>
    Private Sub TxtValorFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim ch As Int16 = Microsoft.VisualBasic.Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBoxMoeda(sender)
    End Sub
End Class
