' Lets the user filter outstanding debts by taxpayer, system, registration, year range, month,
' installment, debt codes and value bounds, and then prints a report from the result. Entry boxes
' accept only what ValidaTextBox.SoNumeros lets through, and the taxpayer code box and combo are
' kept in step so either one can be used. Button1 draws a random generation code, shows it in
' TxtRetorno, and passes it with the user code to dbMaiores_Devedores to clear old rows, query the
' debts and prune the result. Button3 reads that same code back for the Stimulsoft report, so
' Button1 must run first. Button2 unlocks the filter frame and resets the fields.
#Region "Imports"
Imports MySql.Data.MySqlClient
#End Region
Public Class FrmMaioresDevedores
#Region "Variáveis Globais"
    ''' <summary>
    ''' Created with the form and reused by every handler, so the load, query, pruning and report
    ''' steps all go through this one instance.
    ''' </summary>
    Protected objMaiores_Devedores As New dbMaiores_Devedores
#End Region

    ''' <summary>
    ''' SoNumeros returns 0 for a key it rejects, and marking the event handled drops that
    ''' character. The other KeyPress handlers repeat this pattern.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim wcont As String
            ' An empty string back from BuscaContribuinte counts as found, and the combo is
            ' selected by the same code. Any other result clears and refocuses the box. Text
            ' beyond Integer range makes CType throw here.
            wcont = objMaiores_Devedores.BuscaContribuinte(CType(TxtContribuinte.Text, Integer))
            If wcont = "" Then
                CmbContribuinte.SelectedValue = TxtContribuinte.Text
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        ' Clearing the code resets the combo to no selection, so an empty box never leaves a
        ' taxpayer selected. This also runs when the Delete handler below clears the box.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        ' The Delete key clears both the combo and the code box together.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' Copies the combo's value into the code box. Any exception from this assignment is
        ' swallowed and the box keeps its text. Setting the text also fires TextChanged, which
        ' acts only when the value is empty.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub


    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub


    Private Sub FrmMaioresDevedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both combos are filled first because the SelectedValue assignments below depend on their
        ' lists.
        objMaiores_Devedores.AlimentaContribuinte()
        objMaiores_Devedores.AlimentaSistema()
        ' An empty TxtConsulta means a plain open, and every field is reset. Otherwise its text
        ' selects the system, the three adjustment boxes are checked, and the taxpayer is looked
        ' up from system and registration.
        If TxtConsulta.Text = "" Then
            objMaiores_Devedores.Limpar()
        Else
            CmbSistema.SelectedValue = TxtConsulta.Text
            objMaiores_Devedores.Limpar1()
            ChCorrecao.Checked = True
            ChMulta.Checked = True
            ChJuros.Checked = True
            Dim rec As Integer
            ' CDbl throws on an empty TxtCadastro, so this path expects the registration to be
            ' filled already. A result of 0 means no match, and the taxpayer fields are left as
            ' they are.
            rec = objMaiores_Devedores.BuscaContribuinteCadastro(CInt(CmbSistema.SelectedValue), CDbl(Me.TxtCadastro.Text))
            If rec = 0 Then
            Else
                TxtContribuinte.Text = rec
                Me.CmbContribuinte.SelectedValue = rec
            End If
            ' Cleared so the preset is used once only.
            Me.TxtConsulta.Text = ""
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim wcoluna As String = ""
        Dim rnd As New Random
        Dim rec As Integer = 0
        ' rnd.Next(999) gives 0 to 998. This code tags the run for DeletaDados, ConsultaDivida and
        ' the pruning calls, and Button3 reads it back from TxtRetorno.
        rec = rnd.Next(999)
        Me.TxtRetorno.Text = rec
        ' Locks the filters until Button2 unlocks them.
        Frame.Enabled = False
        ' "valor" is passed to the pruning call when ChCorrigido is unchecked, and an empty string
        ' when it is checked.
        If ChCorrigido.Checked = False Then
            wcoluna = "valor"
        Else
            wcoluna = ""
        End If

        PictureCarregando.Visible = True
        ' Refresh paints the loading image at once, because the queries below run on the UI thread
        ' and would block the repaint.
        PictureCarregando.Refresh()
        objMaiores_Devedores.DeletaDados(CadSis.WkCodUsuario, rec)
        ' CDate throws if TxtVencimento does not hold a date. The three literal flags False,
        ' False, True are fixed for this screen.
        objMaiores_Devedores.ConsultaDivida(TxtContribuinte.Text, CStr(CmbSistema.SelectedValue), TxtCadastro.Text, _
                                            TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, _
                                            TxtCodSubDivida.Text, False, False, True, CDate(TxtVencimento.Text), _
                                            ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, chdivida.Checked, _
                                            TxtMaioresDevedores.Text, rec, TxtAnoFin.Text, ChNaoCDA.Checked)

        ' Either bound differing from "0,00" selects the range pruning. For example, 0,00 and
        ' 1500,00 go this way. With both at "0,00", DeletaDivida gets the count from
        ' TxtMaioresDevedores, or 0 when it is empty.
        If Me.TxtValorIni.Text <> "0,00" Or Me.TxtValorFin.Text <> "0,00" Then
            objMaiores_Devedores.DeletaDividaIntervalor(wcoluna, CDec(TxtValorIni.Text), CDec(TxtValorFin.Text), rec)
        Else
            If Me.TxtMaioresDevedores.Text <> "" Then
                objMaiores_Devedores.DeletaDivida(wcoluna, CInt(Me.TxtMaioresDevedores.Text), rec)
            Else
                objMaiores_Devedores.DeletaDivida(wcoluna, 0, rec)
            End If
        End If
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
    End Sub

    Private Sub CmbSistema_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        ' The Delete key clears the system selection.
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1

        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Frame.Enabled = True
        ' Unlocks the frame that Button1 disabled and resets the filters so a new query can be
        ' made.
        objMaiores_Devedores.Limpar()
        TxtContribuinte.Focus()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim wcorrecao As String = ""
        Dim wmulta As String = ""
        Dim wjuros As String = ""
        Dim wCHNAOCDA As String = ""
        Dim wperiodo As String = ""
        ' An empty grid means nothing was found. deleta() runs before TxtRetorno is checked, and
        ' an empty TxtRetorno means Button1 has not run.
        If Me.GridItens.Rows.Count > 0 Then
            objMaiores_Devedores.deleta()
            If TxtRetorno.Text <> "" Then
                Dim report As New Stimulsoft.Report.StiReport
                If Me.ChResumido.Checked = True Then
                    ' ChResumido chooses the summary layout. Both layouts load from
                    ' CadSis.wk_caminho_rel.
                    report.Load(CadSis.wk_caminho_rel & "\rel_consulta_maiores_devedores_resumido.mrt")
                Else
                    report.Load(CadSis.wk_caminho_rel & "\rel_consulta_maiores_devedores.mrt")
                End If

                ' Replaces any stored connection with a single "fonte_dados" database built from
                ' CadSis.rel_caminho.
                report.Dictionary.Databases.Clear()
                report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

                ' Each adjustment checkbox becomes "S" or "N" for the "atualizado" header text.
                If ChCorrecao.Checked = True Then
                    wcorrecao = "S"
                Else
                    wcorrecao = "N"
                End If
                If ChMulta.Checked = True Then
                    wmulta = "S"
                Else
                    wmulta = "N"
                End If
                If ChJuros.Checked = True Then
                    wjuros = "S"
                Else
                    wjuros = "N"
                End If
                ' For example, 2010 and 2015 give "Período: 01/01/2010 até 31/12/2015". Only an
                ' end year of 2015 gives "Período: até 31/12/2015".
                If Me.TxtAno.Text <> "" Then
                    wperiodo = "Período: 01/01/" & Me.TxtAno.Text
                End If
                If Me.TxtAnoFin.Text <> "" Then
                    If wperiodo = "" Then wperiodo = "Período:"
                    wperiodo = Trim(wperiodo & " até 31/12/" & Me.TxtAnoFin.Text)
                End If

                If chdivida.Checked = False Then
                    report.Dictionary.Variables("tipo_consulta").Value = "à Receber " & wperiodo
                Else
                    report.Dictionary.Variables("tipo_consulta").Value = "à Receber - Somente D.A " & wperiodo
                End If
                report.Dictionary.Variables("atualizado").Value = "Corre: " & wcorrecao & " Multa: " & wmulta & " Juros: " & wjuros & "   Valot Atualizado até: " & TxtVencimento.Text
                ' Passes the same user code and generation code that Button1 gave to DeletaDados
                ' and ConsultaDivida. Compile must come before Show.
                report("wuser") = CadSis.WkCodUsuario
                report("wcodigogeracao") = CInt(TxtRetorno.Text)
                report.Compile()
                report.Show()
            Else
                MsgBox("Erro na geração do relatório!")
            End If
        Else
            MsgBox("Dívida Não Encontrada!")

        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        ' Same lookup as in Load, run only when both a system and a registration are present.
        If Me.CmbSistema.Text <> "" And Me.TxtCadastro.Text <> "" Then
            Dim rec As Integer
            rec = objMaiores_Devedores.BuscaContribuinteCadastro(CInt(CmbSistema.SelectedValue), CDbl(Me.TxtCadastro.Text))
            If rec = 0 Then
            Else
                TxtContribuinte.Text = rec
                Me.CmbContribuinte.SelectedValue = rec
            End If
        End If
    End Sub

    Private Sub TxtMes_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' An empty box makes CDbl throw, and the Catch leaves it unchanged. For example, "13"
            ' fails the 1 to 12 test and is cleared with a message.
            If Not ((CDbl(TxtMes.Text) >= 1) AndAlso (CDbl(TxtMes.Text) <= 12)) _
            OrElse CDbl(TxtMes.Text) = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", _
                MsgBoxStyle.Information, Nothing)
            End If
        Catch
        End Try
    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        ' Commits the edit as soon as the cell changes, so a checkbox click takes effect without
        ' leaving the cell.
        If Me.GridItens.IsCurrentCellDirty = True Then Me.GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub ch_sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_sel.Click
        ' Passes the header checkbox state to MarcarTodos.
        objMaiores_Devedores.MarcarTodos(Me.ch_sel.Checked)
    End Sub

    Private Sub TxtMaioresDevedores_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMaioresDevedores.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtAnoFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnoFin.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorIni.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorIni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorIni.TextChanged
        ' Reformats on each change through Utils.TextBoxMoeda. Button1 later compares this text
        ' with "0,00" and reads it with CDec.
        Utils.TextBoxMoeda(Me.TxtValorIni)
    End Sub

    Private Sub TxtValorFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValorFin.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtValorFin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValorFin.TextChanged
        Utils.TextBoxMoeda(Me.TxtValorFin)
    End Sub
End Class
