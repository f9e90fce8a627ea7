''' <summary>
''' Records a new debt: the user picks a system, a taxpayer and a period key (year, month,
''' installment, debt code, sub-debt code), then builds a grid of tax items whose amounts add up to
''' the total. objInclusao_Divida fills the lists, clears fields, manages the grid and writes the
''' debt and the slip data, while objGeral checks for duplicates, issues the slip number and writes
''' the financial records. Saving runs the open-period, closed-date, required-field and duplicate
''' checks before anything is written, then writes the debt, the financial header and one financial
''' sequence record per grid row, in that order. Printing relies on the hidden TxtNossoNumero set
''' during save, so a slip can only be issued after a successful save.
''' </summary>
Public Class FrmInclusao_Divida
    Protected objInclusao_Divida As New dbInclusao_Divida
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Set to "N" by BtNovo and reset to "" by BtCancela.
    ''' </summary>
    Dim Status As String = ""

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects, and marking the event handled drops that key;
        ' the other numeric fields use the same filter.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The status is set before Limpar clears the fields, and BotaoNovoAlterar then switches the
    ''' toolbar and frame into editing mode.
    ''' </summary>
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objInclusao_Divida.Limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtData_Inclusao.Focus()

    End Sub

    ''' <summary>
    ''' KeyPreview is on, so Delete removes the current grid row while the item grid has focus, and
    ''' the total is then recomputed from the rows that remain.
    ''' </summary>
    Private Sub FrmInclusao_Divida_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Delete Then
            If GridItens.Focused AndAlso GridItens.CurrentRow IsNot Nothing Then
                GridItens.Rows.Remove(GridItens.CurrentRow)
                objInclusao_Divida.SomarValorGrid()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both lookup lists are filled before Limpar and BotaoInicio run, so the cleared form opens
    ''' with its combos already populated.
    ''' </summary>
    Private Sub FrmInclusao_Divida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objInclusao_Divida.AlimentaContribuinte()
        objInclusao_Divida.AlimentaSistema()
        objInclusao_Divida.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' BuscaContribuinte returns an empty string when the code exists, so "" is the success case
    ''' and any other text means the taxpayer was not found.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If Not TxtContribuinte.Text = "" Then
            Dim Nome As String = objInclusao_Divida.BuscaContribuinte(CInt(TxtContribuinte.Text))
            If Nome = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the code also clears the combo, which keeps the text box and the combo in step.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen value back into the code box; errors from reading SelectedValue while the
    ''' list has no usable selection are swallowed.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
            'sem tratamento
        End Try
    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAno_LostFocus(sender As Object, e As EventArgs) Handles TxtAno.LostFocus

    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Label42_Click(sender As Object, e As EventArgs) Handles Label42.Click
        MsgBox("Tributo: para consulta do tributo favor selecionar um sistema junto com o exercício da dívida!", vbInformation)
    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    ''' <summary>
    ''' Changing the system clears the dependent fields and reloads the tax list for
    ''' CadSis.WkExercicio, not for the year typed in TxtAno.
    ''' </summary>
    Private Sub CmbSistema_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSistema.SelectedIndexChanged
        Try
            objInclusao_Divida.Limpar1()
            objInclusao_Divida.AlimentaTributo(CadSis.WkExercicio, CInt(CmbSistema.SelectedValue))
        Catch ex As Exception
            'sem tratamento ao sair do forms
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when both the tax code and the year are filled; an empty result from BuscaTributo
    ''' means the code is valid for the selected system.
    ''' </summary>
    Private Sub TxtTributo_LostFocus(sender As Object, e As EventArgs) Handles TxtTributo.LostFocus
        If Not TxtTributo.Text = "" And Not TxtAno.Text = "" Then
            If objInclusao_Divida.BuscaTributo(CadSis.WkExercicio, CInt(CmbSistema.SelectedValue), CInt(TxtTributo.Text)) = "" Then
                CmbTributo.SelectedValue = CInt(TxtTributo.Text)
            Else
                MsgBox("Tributo Inválido!")
                CmbTributo.SelectedValue = -1
                TxtTributo.Text = ""
                TxtTributo.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Emptying the tax code clears the combo and the tax data that depends on it.
    ''' </summary>
    Private Sub TxtTributo_TextChanged(sender As Object, e As EventArgs) Handles TxtTributo.TextChanged
        If TxtTributo.Text = "" Then
            CmbTributo.SelectedValue = -1
            objInclusao_Divida.LimparDadosTributo()
        End If
    End Sub

    Private Sub CmbTributo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTributo.SelectedIndexChanged
        Try
            TxtTributo.Text = CmbTributo.SelectedValue
        Catch ex As Exception
            'sem tratamento
        End Try
    End Sub

    ''' <summary>
    ''' Adds one grid item after three checks in order: a tax must be chosen, the value must differ
    ''' from the literal "0,00", and VerificaTributo must not return "Erro", which is taken to mean
    ''' the tax is already in the grid.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If CmbTributo.Text = "" Then
            MsgBox("Tributo Inválido!")
            CmbTributo.Focus()
            Exit Sub
        End If

        If TxtValor.Text = "0,00" Then
            MsgBox("Valor Inválido!")
            TxtValor.Focus()
            Exit Sub
        End If

        If objInclusao_Divida.VerificaTributo(CInt(TxtTributo.Text)) = "Erro" Then
            MsgBox("Tributo Duplicado!")
            Exit Sub
        End If

        ' CDec reads the value in the current culture, which matches the comma-decimal "0,00"
        ' format the field starts with; the total is recomputed and the tax fields are cleared for
        ' the next entry.
        objInclusao_Divida.AdicionaItem(CInt(CmbTributo.SelectedValue), CmbTributo.Text, CDec(TxtValor.Text))
        objInclusao_Divida.SomarValorGrid()
        objInclusao_Divida.LimparTributo()
        TxtTributo.Focus()
    End Sub

    ''' <summary>
    ''' TextBoxMoeda reformats the field on every change, which keeps the text comparable with
    ''' "0,00" in Button2_Click.
    ''' </summary>
    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged
        TextBoxMoeda(TxtValor)
    End Sub

    ''' <summary>
    ''' Answering No leaves the form and its status untouched.
    ''' </summary>
    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        If MsgBox("Deseja realmente cancelar?", vbYesNo, "Cancelar") = vbYes Then
            Status = ""
            objInclusao_Divida.Limpar()
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Dim WkResult As String, WkResult1 As String, WkAno As Integer, WkNossoNumero As Integer
        Dim WkValorTotal As Decimal

        ' Runs before the checks below, which read CadSis.WkMovimento and CadSis.WkEncerrado.
        CadSis.VerificaMovimento()

        If IsNothing(CadSis.WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If

        ' An inclusion date on or before the closing date is refused, so a date equal to the
        ' closing date fails and the next day passes.
        If CDate(TxtData_Inclusao.Text) <= CadSis.WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If

        WkValorTotal = CDec(TxtValorTotal.Text)

        If WkValorTotal = 0 Then
            MsgBox("Valor Total Inválido, favor inserir tributo!")
            Exit Sub
        End If

        If CmbContribuinte.Text = "" Then
            MsgBox("Contribuinte Obrigatório!")
            TxtContribuinte.Focus()
            Exit Sub
        End If

        If CmbSistema.SelectedValue < 0 Then
            MsgBox("Sistema Obrigatório!")
            CmbSistema.Focus()
            Exit Sub
        End If

        If TxtCadastro.Text = "" Or TxtAno.Text = "" Or TxtMes.Text = "" Or TxtParcela.Text = "" Or TxtCodDivida.Text = "" Or TxtCodSubDivida.Text = "" Then
            MsgBox("Cadastro,Ano,Mês,Parcela,Código da Divida e Código da SubDivida Obrigatório!")
            TxtCadastro.Focus()
            Exit Sub
        End If

        If TxtValorTotal.Text = "0,00" Then
            MsgBox("Valor Inválido para Inclusão!")
            Exit Sub
        End If

        WkAno = CInt(TxtAno.Text)

        ' For a debt year earlier than the current exercise, the inclusion date is passed to the
        ' financial record as text; for the current year or later, an empty string is passed
        ' instead.
        If WkAno < CadSis.WkExercicio Then
            WkResult1 = TxtData_Inclusao.Text
        Else
            WkResult1 = ""
        End If

        ' The duplicate check uses the same seven-part key that the records below are written
        ' under, and "Erro" means a debt with that key already exists.
        WkResult = objGeral.VerificaDuplicidadeFinanceiro(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text))

        If WkResult = "Erro" Then
            MsgBox("Divida Duplicada, inclusão com problemas!")
            Exit Sub
        End If

        ' Gravar returns an empty string on success; any other text stops the save before any
        ' financial record is written.
        WkResult = objInclusao_Divida.Gravar(Now(), TimeOfDay, CadSis.WkUsuario, CDate(TxtData_Inclusao.Text), CInt(TxtContribuinte.Text),
                                             CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text),
                                             CDec(TxtValorTotal.Text), TxtObservacao.Text)

        If Not WkResult = "" Then
            MsgBox("Erro de gravação na tabela inclusao_divida, contate o suporte!")
            Exit Sub
        End If


        'grava registro financeiro
        WkNossoNumero = objGeral.BuscaNossoNumero()
        ' The number is kept in the hidden field so BtImprimir can pass it to GerarGuia and can
        ' tell that a save has finished.
        TxtNossoNumero.Text = WkNossoNumero

        WkResult = objGeral.GravarFinanceiroInclusao(CInt(TxtContribuinte.Text), CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text),
                                                     CDec(TxtValorTotal.Text), CDate(TxtVencimento.Text), CDate(TxtData_Inclusao.Text), WkResult1, WkNossoNumero)

        If Not WkResult = "" Then
            MsgBox("Problemas na gravação do financeiro, contate o suporte técnico!")
            Exit Sub
        End If

        ' inclusao no financeiro seq
        For Each row As DataGridViewRow In GridItens.Rows
            ' Each grid row becomes one sequence record with its tax code and amount under the
            ' debt key; a failed row shows a message and stops the save before the success message.
            WkResult = objGeral.GravarFinanceiroSeq(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text), CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text),
                                                         CInt(row.Cells("tributo").Value), CDec(row.Cells("valor").Value), CDate(TxtVencimento.Text))
            If Not WkResult = "" Then
                MsgBox("Erro na gravação do FinanceiroSeq, entre em contato com o suporte técnico!")
                Exit Sub
            End If
        Next

        MsgBox("Inclusão Efetuada com Sucesso!")

        ' The fields are not cleared here, so the saved values stay available for printing the
        ' slip.
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtTributo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTributo.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Typing in the combo also updates the code box.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
            'sem tratamento
        End Try
    End Sub

    ''' <summary>
    ''' Printing is refused while BtSalvar is enabled or before a slip number has been stored by a
    ''' successful save.
    ''' </summary>
    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click

        Dim WkResult As String = ""

        If BtSalvar.Enabled Or TxtNossoNumero.Text = "" Then
            MsgBox("Nenhum Registro encontrado para Impressão!")
            Exit Sub
        End If

        ' Runs before the confirmation prompt, so the user's earlier slip data is removed even if
        ' printing is then declined.
        objInclusao_Divida.DeletaDados(CadSis.WkCodUsuario)

        If MsgBox("Confirma Emissão da Guia?", vbYesNo) = vbYes Then

            ' GerarGuia returns "Erro" on failure; any other result is passed on as the sequence
            ' value for the slip screen.
            WkResult = objInclusao_Divida.GerarGuia(CStr(CmbContribuinte.SelectedValue), CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text), CInt(TxtAno.Text), CInt(TxtMes.Text),
                                                     CInt(TxtParcela.Text), CInt(TxtCodDivida.Text), CInt(TxtCodSubDivida.Text), CDec(TxtValorTotal.Text), CDate(TxtVencimento.Text), CDbl(TxtNossoNumero.Text))

            If WkResult = "Erro" Then
                MsgBox("Problemas na geração!")
                Exit Sub
            End If

            ' The slip screen receives system "0", the returned sequence value and a blank period
            ' key, so the slip is identified by that sequence and not by the debt key; it is shown
            ' modally.
            FrmEmissaoBoleto.TxtContribuinte.Text = TxtContribuinte.Text
            FrmEmissaoBoleto.TxtSistema.Text = "0"
            FrmEmissaoBoleto.TxtSeqSistema.Text = WkResult
            FrmEmissaoBoleto.TxtAno.Text = ""
            FrmEmissaoBoleto.TxtMes.Text = ""
            FrmEmissaoBoleto.TxtParcela.Text = ""
            FrmEmissaoBoleto.TxtCdDivida.Text = ""
            FrmEmissaoBoleto.TxtCdSubDivida.Text = ""
            FrmEmissaoBoleto.TxtDescricao_Debito.Text = ""
            FrmEmissaoBoleto.TxtDescricao.Text = TxtObservacao.Text
            FrmEmissaoBoleto.TxtTipo.Text = "PAGAMENTO"
            FrmEmissaoBoleto.ShowDialog()

        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Fills the taxpayer from the registry number when a system is chosen; a result of 0 means no
    ''' match and leaves the taxpayer fields as they are.
    ''' </summary>
    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        If Not CmbSistema.Text = "" And Not TxtCadastro.Text = "" Then
            Dim cont As Integer
            cont = objInclusao_Divida.BuscaContribuinteCadastro(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text))

            If cont <> 0 Then
                TxtContribuinte.Text = cont
                CmbContribuinte.SelectedValue = cont
            End If

        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged

    End Sub
End Class
