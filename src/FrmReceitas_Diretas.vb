Imports Stimulsoft.Report
Imports Stimulsoft.Report.Design
Imports Stimulsoft.Report.Components
Imports System.Data.OleDb

''' <summary>
''' Records a direct revenue receipt: the user fills a taxpayer, a receiving bank and a list of tax
''' items in GridItens, then saves. All lookups, item handling and database writes go through the
''' single objReceitas_Diretas instance, with objGeral writing the financial entry. Saving runs in a
''' fixed order: validate the fields, check the accounting period with VerificaMovimento, write the
''' receipt header with Gravar to get its number, write the paid financial entry, and only then
''' write the items. Code text boxes and their combo boxes keep each other in step through paired
''' TextChanged, LostFocus and SelectedIndexChanged handlers. Deletion repeats the period checks
''' before removing both the receipt and its financial rows.
''' </summary>
Public Class FrmReceitas_Diretas

    'OBJETOS E VARIAVES
    Protected objReceitas_Diretas As dbReceitas_Diretas = New dbReceitas_Diretas
    Protected objGeral As dbGeral = New dbGeral
    ''' <summary>
    ''' Set to "N" by BtNovo and reset to "" by cancel and delete.
    ''' </summary>
    Dim Status As String = ""

    ''' <summary>
    ''' The checks run in this order and each one exits early, so AdicionaItem and the total change
    ''' only when all of them pass.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        If CmbTributo.Text = "" Then
            MsgBox("Tributo Inválido!")
            CmbTributo.Focus()
            Exit Sub
        End If

        ' The comparison is textual, so only an empty box or the exact text "0" is rejected here.
        If TxtQuantidade.Text = "" Or TxtQuantidade.Text = "0" Then
            MsgBox("Quantidade Inválida!")
            TxtQuantidade.Focus()
            Exit Sub
        End If

        ' "0,00" is the design-time text of TxtValor, so an item whose value was never edited is
        ' refused.
        If TxtValor.Text = "0,00" Then
            MsgBox("Valor Inválido!")
            TxtValor.Focus()
            Exit Sub
        End If

        ' The duplicate check uses the code typed in TxtTributo; a result of "Erro" is read as
        ' "already in the grid".
        If objReceitas_Diretas.VerificaTributo(TxtTributo.Text) = "Erro" Then
            MsgBox("Tributo Duplicado!")
            Exit Sub
        End If

        objReceitas_Diretas.AdicionaItem(CmbTributo.SelectedValue, CmbTributo.Text, TxtQuantidade.Text, TxtValor.Text)

        ' The total is recomputed before the entry fields are cleared, so TxtValorTotal always
        ' includes the item just added.
        objReceitas_Diretas.SomarValorGrid()
        objReceitas_Diretas.LimparTributo()

        TxtTributo.Focus()

    End Sub

    Private Sub FrmReceitas_Diretas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The lookup lists are filled before Limpar and BotaoInicio, so the cleared form starts
        ' with populated combos.
        objReceitas_Diretas.AlimentaTributo()
        objReceitas_Diretas.AlimentaContribuinte()
        objReceitas_Diretas.AlimentaContribuinteCons()
        objReceitas_Diretas.AlimentaBanco()

        objReceitas_Diretas.Limpar()
        BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub TxtTributo_LostFocus(sender As Object, e As EventArgs) Handles TxtTributo.LostFocus

        If TxtTributo.Text = "" Then Exit Sub

        ' BuscaTributo returns "" when the code is found; any other result clears both the text
        ' box and the combo and keeps focus here.
        If objReceitas_Diretas.BuscaTributo(TxtTributo.Text) = "" Then
            CmbTributo.SelectedValue = CInt(TxtTributo.Text)
        Else
            MsgBox("Tributo Inválido!")
            CmbTributo.SelectedValue = -1
            TxtTributo.Text = ""
            TxtTributo.Focus()
        End If

    End Sub

    Private Sub TxtTributo_TextChanged(sender As Object, e As EventArgs) Handles TxtTributo.TextChanged
        ' Emptying the code also deselects the combo and clears the tribute details, so no stale
        ' item data stays in the entry fields.
        If TxtTributo.Text = "" Then
            CmbTributo.SelectedValue = -1
            objReceitas_Diretas.LimparDadosTributo()
        End If
    End Sub

    Private Sub CmbTributo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTributo.SelectedIndexChanged

        Try
            ' Writing the code back raises TxtTributo_TextChanged, so an empty SelectedValue ends
            ' in the same clearing path; any exception is swallowed and the fields keep their
            ' current state.
            TxtTributo.Text = CmbTributo.SelectedValue

            If TxtTributo.Text <> "" Then
                objReceitas_Diretas.BuscaTributo(TxtTributo.Text)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtQuantidade.KeyPress
        ' SoNumeros returns 0 for a rejected key, and setting Handled drops that keystroke before
        ' it reaches the box.
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged
        ' Runs on every change, so the value box is reformatted as each digit arrives.
        TextBoxMoeda(Me.TxtValor)
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        ' Pushes the typed taxpayer code into the combo; an empty box leaves the current selection
        ' alone.
        If TxtContribuinte.Text <> "" Then
            CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
        End If
    End Sub

    Private Sub CmbContribuinte_GotFocus(sender As Object, e As EventArgs) Handles CmbContribuinte.GotFocus

        ' The list is reloaded only after FrmContribuinte reports a save, and the flag is cleared
        ' again in SelectedIndexChanged so the reload happens once.
        If FrmContribuinte.salvo = True Then
            objReceitas_Diretas.AlimentaContribuinte()
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            FrmContribuinte.salvo = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click

        ' Sets the mode, then clears the form before BotaoNovoAlterar switches the toolbar into
        ' editing.
        Status = "N"

        objReceitas_Diretas.Limpar()

        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtDataEmissao.Focus()

    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click

        Status = ""

        objReceitas_Diretas.Limpar()
        BotaoInicio(ToolBotoes, Frame)

    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click

        Dim Tributos As Integer = 0
        Dim I As Integer = 0
        Dim Guia As String = ""
        Dim financeiro As String = ""

        ' GridItens does not allow user-added rows, so Rows.Count is exactly the number of items
        ' entered.
        If CmbContribuinte.Text = "" Or CmbContribuinte.SelectedIndex = -1 Or TxtContribuinte.Text = "" Then
            MsgBox("Contribuinte Obrigatório!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If TxtDescricao.Text = "" Then
            MsgBox("Descrição da Guia Obrigatório!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If CmbBanco.Text = "" Then
            MsgBox("Local do Recebimento Obrigatório!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If GridItens.Rows.Count = 0 Then
            MsgBox("Nenhum tributo encontrado para geração da guia!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' WkMovimento and WkEncerrado are read straight after this call. A receipt dated on the
        ' closing date itself is refused, because the comparison is <=.
        VerificaMovimento()

        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If

        'VALIDAÇÃO MOVIMENTO ENCERRADO
        If TxtDataEmissao.Value.Date <= WkEncerrado Then
            MsgBox("Data do Vencimento Inválida, movimento encerrado!")
            Exit Sub
        End If

        'GRAVANDO CABEÇALHO NÃO PAGO
        Guia = objReceitas_Diretas.Gravar(TxtDataEmissao.Text, CmbContribuinte.SelectedValue,
                                          CDec(TxtValorTotal.Text), Me.TxtDescricao.Text,
                                          CmbBanco.SelectedValue)

        ' The header write comes first because its returned number is the key for both the
        ' financial entry (system code 66) and the items. The items are written only when
        ' GravarFinanceiroPago returns "".
        If Guia <> "Erro" Then
            'GRAVANDO EM FINANSEQ EM pago
            financeiro = objGeral.GravarFinanceiroPago(TxtContribuinte.Text,
                                                            66,
                                                            Guia,
                                                            Year(TxtDataEmissao.Text),
                                                            Month(TxtDataEmissao.Text),
                                                            1, 0, 0,
                                                            CDec(TxtValorTotal.Text),
                                                            TxtDataEmissao.Text,
                                                            CDec(TxtValorTotal.Text),
                                                            0, 0, 0, 0, 0,
                                                            TxtDataEmissao.Value.Date,
                                                            CmbBanco.SelectedValue,
                                                            TxtDataEmissao.Value.Date)
            If financeiro = "" Then
                'GRAVANDO ITEMS DA GUIA
                financeiro = objReceitas_Diretas.GravaItensSeq(Guia, TxtDataEmissao.Text)
            End If

        End If

        If Guia = "Erro" Or financeiro <> "" Then
            MsgBox("Ocorreu Algum Erro de Gravação!, Contate o Suporte Urgente!")
        Else

            MsgBox("Guia Numero: " & Guia & " gerada com sucesso!")
            ' The toolbar is reset before the number goes into TxtGuia, so the print and delete
            ' actions can find this receipt afterwards.
            BotaoInicio(ToolBotoes, Frame)
            TxtGuia.Text = Guia

            'perguntar se deseja imprimir    
            If MsgBox("Deseja Emitir Recibo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If TxtGuia.Text <> "" Then
                    Dim report As New StiReport
                    report.Load(wk_caminho_rel & "\receitas_diretas.mrt")
                    ' The template's own connections are removed and replaced by one database
                    ' named fonte_dados built from rel_caminho. The receipt number is passed as
                    ' nguia, and the report is compiled before it is shown.
                    report.Dictionary.Databases.Clear()
                    report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
                    report("nguia") = CInt(TxtGuia.Text)
                    report.Compile()
                    report.Show()
                End If
            End If

        End If

    End Sub

    Private Sub CmbContribuinteCons_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinteCons.KeyUp
        ' The Delete key clears the search filter, so AlimentaGrid is called with no taxpayer
        ' selected.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinteCons.SelectedIndex = -1
        End If
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click

        objReceitas_Diretas.AlimentaGrid(DtGrid, TxtDataInicial.Text, TxtDataFinal.Text, CmbContribuinteCons.SelectedValue)

    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        ' The grid columns are cleared so the next query rebuilds them. The panel is moved from
        ' its design position over Frame, and the toolbar is switched to search mode; a second
        ' click reverses this.
        If Me.PainelConsulta.Visible = False Then
            Me.DtGrid.Columns.Clear()
            Me.PainelConsulta.Top = 30
            Me.PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Me.Frame)
            Me.PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Me.Frame)
            Me.PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub DtGrid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DtGrid.CellFormatting

    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' The selected receipt is loaded before the panel is hidden, so the form shows it as soon
        ' as the grid disappears.
        Carregar()
        BotaoInicio(ToolBotoes, Me.Frame)
        PainelConsulta.Visible = False
    End Sub

    Sub Carregar()
        Dim I As Integer
        Try

            ' GetFirstRow returns -1 when nothing is selected, and then no load happens. Cell 0 is
            ' converted with Val, so a non-numeric cell becomes 0.
            I = Me.DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If I > -1 Then
                objReceitas_Diretas.Carregar(Val(DtGrid.Rows(I).Cells(0).Value))
            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")

        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        MsgBox("Opção Inválida nesse formulario!")
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click

        Dim Retorno As Integer = 0
        Dim VerPagamento As String = ""

        If TxtGuia.Text <> "" Then
            ' DefaultButton2 makes No the default answer. The checks below run in sequence, and
            ' any failure exits before anything is deleted.
            If MsgBox("Confirma Exclusão da Guia: " & TxtGuia.Text & "?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                'BUSCANDO GUIA PAGA PELO CONTRIBUINTE NO MES CORRENRTE
                VerPagamento = objReceitas_Diretas.VerificaPagamento(TxtContribuinte.Text, TxtGuia.Text, TxtDataEmissao.Value.Year, TxtDataEmissao.Value.Month)

                ' VerificaPagamento returns a date string, or "" when it finds no payment; a
                ' payment dated on or before WkEncerrado blocks the deletion.
                If VerPagamento <> "" Then
                    If CDate(VerPagamento) <= WkEncerrado Then
                        MsgBox("Erro na Exclusão!, Movimento Encerrado!")
                        Exit Sub
                    End If
                End If

                'VERIFICA MOVIMENTO
                VerificaMovimento()

                If IsNothing(WkMovimento) Then
                    MsgBox("Favor Abrir Movimento!")
                    Exit Sub
                End If

                'VALIDAÇÃO MOVIMENTO ENCERRADO
                If TxtDataEmissao.Value.Date <= WkEncerrado Then
                    MsgBox("Erro na Exclusão, movimento encerrado!")
                    Exit Sub
                End If

                'EXCLUIR GUIAS DA TABELA FINANCEIRO
                objReceitas_Diretas.ExclusaoGuia(TxtGuia.Text)

                'EXCLUIR DA FINANSEQ
                objReceitas_Diretas.DeletaFinanSeq(TxtContribuinte.Text, TxtGuia.Text, TxtDataEmissao.Value.Year, TxtDataEmissao.Value.Month)

                MsgBox("Exclusão Efetuada com Sucesso!")

                Status = ""

                objReceitas_Diretas.Limpar()
                BotaoInicio(ToolBotoes, Frame)

            End If
        End If

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        ' Prints the receipt whose number is in TxtGuia, using the same template and settings as
        ' the prompt after saving.
        If TxtGuia.Text <> "" Then
            Dim report As New StiReport
            report.Load(wk_caminho_rel & "\receitas_diretas.mrt")
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
            report("nguia") = CInt(TxtGuia.Text)
            report.Compile()
            report.Show()
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Removes the row under the cursor and re-sums, so the total follows the grid after each
        ' removal.
        If GridItens.Rows.Count > 0 Then
            GridItens.Rows.Remove(GridItens.CurrentRow)
            objReceitas_Diretas.SomarValorGrid()
        End If

    End Sub

    Private Sub TxtTributo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTributo.KeyPress
        ' Same digit filter as the quantity box, so tribute codes accept only the keys SoNumeros
        ' allows.
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress
        ' Filters keys before TxtValor_TextChanged reformats the text.
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValorTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorTotal.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        ' Keeps the code box in step while the user types in the combo; a conversion failure is
        ' ignored.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtAdcContrib_Click(sender As Object, e As EventArgs) Handles BtAdcContrib.Click
        ' Opens the taxpayer form modally; CmbContribuinte_GotFocus reloads the list when that
        ' form reports a save.
        FrmContribuinte.ShowDialog()
    End Sub
End Class
