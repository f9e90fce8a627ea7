''' <summary>
''' Windows form that records an electronic invoice for a contributor, acting as provider or taker,
''' together with its tax items and a payment guide. Most lookups, item handling and saving go
''' through obj_NotaEletronica_Escrituracao, while objGeral calculates correction, fine and interest
''' and writes the financial entries. The usual sequence is Novo, pick the contributor, add items
''' with Button2, then BtSalvar. A guide loaded from the search grid can then be printed, have its
''' collection date changed, or be deleted. State is shared through the form's controls and
''' module-level Wk variables.
''' </summary>
Public Class Frm_NotaEletronica_Escrituracao
    ''' <summary>
    ''' Handles lookups, the item list and its totals, and the invoice and guide records; every
    ''' handler on this form reaches the data through it.
    ''' </summary>
    Protected obj_NotaEletronica_Escrituracao As New db_NotaEletronica_Escrituracao
    ''' <summary>
    ''' Supplies the charge calculations, the guide number and the financial entry writes used when
    ''' adding items and saving.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Set to "N" by Novo and cleared by Cancel and by a successful deletion; no other value is
    ''' assigned in this form.
    ''' </summary>
    Dim Status$ = ""

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The amounts stay zero unless the late-charge branch below runs, and they are passed to
        ' AdicionaItem in either case.
        Dim WkCorrecao As Decimal = 0, WkMulta As Decimal = 0, WkJuros As Decimal = 0, WkValorAtual As Decimal = 0, WkValorTributo As Decimal = 0
        Dim WkQtdDias As Integer = 0
        If TxtVencimento.Text = "" Then MsgBox("Vencimento Inválido!") : TxtVencimento.Focus() : Exit Sub

        If TxtTributo.Text = "" Or CmbTributo.Text = "" Then MsgBox("Tributo Inválido!") : CmbTributo.Focus() : Exit Sub

        ' These checks compare against the literal "0,00" that the TextBoxMoeda formatting leaves
        ' in an empty amount field.
        If txtValorBase.Text = "0,00" Then MsgBox("Valor Base Inválido!") : txtValorBase.Focus() : Exit Sub

        If txtAliquota.Text = "0,00" Then MsgBox("Valor Alíquota Inválido!") : txtAliquota.Focus() : Exit Sub

        If TxtValor.Text = "0,00" Then MsgBox("Valor Inválido!") : TxtValor.Focus() : Exit Sub

        ' VerificaTributo returning "Erro" means the tax code is already in the item list, so the
        ' item is not added twice.
        If obj_NotaEletronica_Escrituracao.VerificaTributo(TxtTributo.Text) = "Erro" Then
            MsgBox("Tributo Duplicado!")
        Else
            Dim dtVencimento As Date = TxtVencimento.Value.Date
            Dim dtRecolhimento As Date = dtpDataRecolhimentoGuia.Value.Date

            WkValorTributo = CDec(TxtValor.Text)

            ' SE A DATA DE RECOLHIMENTO FOR MAIOR QUE A DATA DE EMISSÃO CALCULA ENCARGOS
            If dtpDataRecolhimentoGuia.Value.Date > dtpDataEmissao.Value.Date And TxtTributo.Text <> "99" And WkValorTributo > 0 Then

                ' CALCULA A CORREÇÃO DO VALOR
                WkCorrecao = objGeral.CalculaCorrecao(dtVencimento, dtRecolhimento, WkValorTributo)
                ' Correction is added first, so the fine and interest are calculated on the
                ' corrected value.
                WkValorAtual = WkValorTributo + WkCorrecao


                ' VERIFICA A QUANTIDADE DE DIAS ENTRE AS DATAS QUE SERA USADO PARA CALCULAR JUROS E MULTA
                WkQtdDias = DateDiff(DateInterval.Day, dtVencimento, dtRecolhimento)

                ' DESCARTA FIM DE SEMANA
                If WkQtdDias <= 2 Then
                    ' Weekday uses Sunday as 1 and Saturday as 7. A due date on Saturday paid the
                    ' following Monday gives 2 - 2 = 0 days, and a due date on Sunday paid Monday
                    ' gives 1 - 1 = 0. Only counts of two days or fewer are adjusted.
                    Select Case Weekday(dtVencimento)
                        Case 1
                            WkQtdDias = WkQtdDias - 1
                        Case 7
                            WkQtdDias = WkQtdDias - 2
                    End Select
                End If

                ' CALCULA A MULTA
                WkMulta = objGeral.CalculaMulta(dtVencimento, dtRecolhimento, WkValorAtual, WkQtdDias, "", 0, WkValorTributo)
                ' The fine is calculated on the corrected value, with the original tax value also
                ' passed, and is then added to the running total.
                WkValorAtual = WkValorAtual + WkMulta

                ' CALCULA OS JUROS
                If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                    ' When the first character of WkAcumulaMulta is "1", interest is based on the
                    ' value without the fine. Example: tax 100, correction 2 and fine 10 give a
                    ' total of 112, and interest is then based on 102 instead of 112.
                    WkJuros = objGeral.CalculaJuros(dtVencimento, dtRecolhimento, WkValorAtual - WkMulta, WkQtdDias, "", 0)
                Else
                    WkJuros = objGeral.CalculaJuros(dtVencimento, dtRecolhimento, WkValorAtual, WkQtdDias, "", 0)
                End If

                ' ADICIONA OS JUROS NO VALOR ATUAL DEFINITIVO
                WkValorAtual = WkValorAtual + WkJuros

            Else

                ' INICIA VARIAVEIS COM VALORES ZERO PARA GRAVAÇÃO
                WkQtdDias = 0
                WkCorrecao = 0
                WkMulta = 0
                WkJuros = 0
                ' With no charges, the current value equals the typed tax value.
                WkValorAtual = WkValorTributo


            End If

            ' The item is stored with the combo's numeric code and text. Its fields are then
            ' cleared and the totals recalculated, so TxtTributo is ready for the next item.
            obj_NotaEletronica_Escrituracao.AdicionaItem(CInt(CmbTributo.SelectedValue), CmbTributo.Text, CDec(TxtValor.Text), CDec(txtValorBase.Text), CDec(txtAliquota.Text), WkCorrecao, WkMulta, WkJuros, WkValorAtual)
            obj_NotaEletronica_Escrituracao.LimparTributo()
            obj_NotaEletronica_Escrituracao.LimparDadosTributo()
            obj_NotaEletronica_Escrituracao.SomarGrid()
            TxtTributo.Focus()
        End If
    End Sub

    Private Sub Frm_NotaEletronica_Escrituracao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combos are filled before Limpar runs, so the clearing step resets selections on
        ' lists that already hold data.
        obj_NotaEletronica_Escrituracao.AlimentaContribuinte()
        obj_NotaEletronica_Escrituracao.AlimentaContribuinteCons()
        obj_NotaEletronica_Escrituracao.AlimentaTributo()
        obj_NotaEletronica_Escrituracao.Limpar()

        ' BotaoInicio puts the toolbar and Frame into their idle state. The same call is used
        ' after cancel, save, delete and search.
        BotaoInicio(ToolBotoes, Frame)
    End Sub


    Private Sub TxtTributo_LostFocus(sender As Object, e As EventArgs) Handles TxtTributo.LostFocus
        If TxtTributo.Text <> "" Then
            ' BuscaTributo returns an empty string when the code exists. Setting the combo's
            ' SelectedValue then raises its SelectedIndexChanged handler, which writes the code
            ' back and looks it up again.
            If obj_NotaEletronica_Escrituracao.BuscaTributo(TxtTributo.Text) = "" Then
                CmbTributo.SelectedValue = CInt(TxtTributo.Text)
            Else
                MsgBox("Tributo Inválido!")
                ' An unknown code clears both the combo and the text box and keeps focus on the
                ' text box until a valid code or blank is entered.
                CmbTributo.SelectedValue = -1
                TxtTributo.Text = ""
                TxtTributo.Focus()
            End If
        End If
    End Sub

    Private Sub TxtTributo_TextChanged(sender As Object, e As EventArgs) Handles TxtTributo.TextChanged
        ' Blanking the code also clears the combo and the tax detail fields, so no stale tax data
        ' remains on screen.
        If TxtTributo.Text = "" Then
            CmbTributo.SelectedValue = -1
            obj_NotaEletronica_Escrituracao.LimparDadosTributo()
        End If
    End Sub

    Private Sub CmbTributo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTributo.SelectedIndexChanged
        ' Any exception from reading SelectedValue or from the lookup is ignored, and the fields
        ' keep their current values.
        Try
            TxtTributo.Text = CmbTributo.SelectedValue
            If TxtTributo.Text <> "" Then
                obj_NotaEletronica_Escrituracao.BuscaTributo(TxtTributo.Text)
            End If
        Catch ex As Exception


        End Try

    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged

        ' Each amount field is reformatted as currency on every change, which yields the "0,00"
        ' text the validations test for.
        TextBoxMoeda(TxtValor)

    End Sub

    Private Sub TxtValorBase_TextChanged(sender As Object, e As EventArgs) Handles txtValorBase.TextChanged

        TextBoxMoeda(txtValorBase)

    End Sub

    Private Sub TxtAliquota_TextChanged(sender As Object, e As EventArgs) Handles txtAliquota.TextChanged

        TextBoxMoeda(txtAliquota)
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' Limpar empties the form and BotaoNovoAlterar switches the toolbar to editing mode before
        ' focus moves to the contributor field.
        Status = "N"
        obj_NotaEletronica_Escrituracao.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtContribuinte.Focus()
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        obj_NotaEletronica_Escrituracao.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click

        Try
            Dim WkRetorno$ = "", WkTipoLancamento$ = "", WkChave$ = "", WkNosso As Integer = 0, WkRetornoFin$ = ""

            If TxtContribuinte.Text = "" Then MsgBox("Campo Contribuinte Obrigatório!") : TxtContribuinte.Focus() : Exit Sub

            If txtNumeroNota.Text = "" Then MsgBox("Campo Número Nota Obrigatório!") : txtNumeroNota.Focus() : Exit Sub

            If txtValorTotalNota.Text = "" Then MsgBox("Campo Valor Total Nota Obrigatório!") : txtValorTotalNota.Focus() : Exit Sub

            ' Decimal.Parse raises an exception on text that is not a number, and the outer Catch
            ' turns that into the generic recording error message.
            If Convert.ToDouble(Decimal.Parse(txtValorTotalNota.Text)) = "0.00" Then MsgBox("Campo Valor Total Nota deve ser diferente de 0!") : txtValorTotalNota.Focus() : Exit Sub

            ' VerificaChave counts existing invoices with this contributor and number; any count
            ' above zero blocks the save.
            If obj_NotaEletronica_Escrituracao.VerificaChave(TxtContribuinte.Text, txtNumeroNota.Text) > 0 Then MsgBox("Nota já cadastrada para este Contribuinte!") : TxtContribuinte.Focus() : Exit Sub

            ' VerificaMovimento runs first so WkMovimento can be tested. Nothing there means no
            ' movement is open, and nothing is written.
            VerificaMovimento()
            If IsNothing(WkMovimento) Then
                MsgBox("Favor Abrir Movimento!")
                Exit Sub
            End If


            ' A collection date in a year earlier than WkExercicio marks the entry as "S", which
            ' selects GravarFinanceiroInclusao instead of GravarFinanceiroParc below.
            If Year(dtpDataRecolhimentoGuia.Value.Date) < WkExercicio Then
                WkTipoLancamento = "S"
            End If

            ' The radio button decides whether the contributor is recorded as PRESTADOR or
            ' TOMADOR. The CPF/CNPJ and name fields then describe the other party.
            If Me.RaPrestador.Checked = True Then
                WkChave = "PRESTADOR"
            Else
                WkChave = "TOMADOR"
            End If

            ' GRAVA NOTA FISCAL
            WkRetornoFin = obj_NotaEletronica_Escrituracao.Gravar(WkChave, TxtContribuinte.Text, dtpDataEmissao.Value, txtNumeroNota.Text, txtSerieNota.Text, txtValorTotalNota.Text, txtValorTotalISS.Text, txtCorrecaoISS.Text, txtMultaISS.Text, txtJurosISS.Text, dtpDataRecolhimentoGuia.Value, TxtValorTotal.Text, TxtObservacao.Text, WkCodUsuario, Date.Now, TxtCpfCnpj1.Text, TxtNome.Text, TxtVencimento.Value.Date)

            ' Gravar returns "Erro" on failure. Otherwise its return value identifies the guide:
            ' it is passed to the financial writes and later shown in TxtGuia.
            If WkRetornoFin <> "Erro" Then
                ' The guide number is fetched only after the invoice is stored and is passed to
                ' whichever financial write is chosen.
                WkNosso = objGeral.BuscaNossoNumero()

                ' CADASTRAR GUIA
                If WkTipoLancamento = "S" Then ' GERA SOMENTE REGISTRO DE LANÇAMENTO, DO EXERCICIO ANTERIOR
                    ' The same system code 88 is passed to FrmEmissaoBoleto in BtImprimir, so
                    ' printing finds the entries written here. Month and year come from the
                    ' collection date, with parcel 1.
                    WkRetorno = objGeral.GravarFinanceiroInclusao(TxtContribuinte.Text, 88, WkRetornoFin, dtpDataRecolhimentoGuia.Value.Year, dtpDataRecolhimentoGuia.Value.Month, 1, 0, 0, TxtValorTotal.Text, dtpDataRecolhimentoGuia.Text, Now(), Now(), WkNosso)
                Else

                    ' This path also passes the correction, fine and interest text boxes
                    ' separately from the total.
                    WkRetorno = objGeral.GravarFinanceiroParc(TxtContribuinte.Text, 88, WkRetornoFin, dtpDataRecolhimentoGuia.Value.Year, dtpDataRecolhimentoGuia.Value.Month, 1, 0, 0, TxtValorTotal.Text, dtpDataRecolhimentoGuia.Text, WkNosso, "", txtCorrecaoISS.Text, txtMultaISS.Text, txtJurosISS.Text, 0, 0, 0, 0)
                End If

                ' SE FINANCEIRO FOI GERADO COM SUCESSO GRAVA-SE OS ITENS DO ESCRITURADO
                If WkRetorno = "" Then
                    ' GRAVA FINANSEQ DO ESCRITURADO
                    WkRetorno = obj_NotaEletronica_Escrituracao.GravaItensSeq(WkRetornoFin, dtpDataRecolhimentoGuia.Text, dtpDataRecolhimentoGuia.Text)
                Else
                    MsgBox("Erro na Gravação do Financeiro - Contate o Suporte Técnico e informe o erro bw12!")
                    Exit Sub

                End If
                If WkRetorno <> "" Then MsgBox("Ocorreu Algum Erro de Gravação!, Contate o Suporte Urgente!") : Exit Sub
            Else
                MsgBox("Ocorreu Algum Erro de Gravação!, Contate o Suporte Urgente!") : Exit Sub
            End If

            ' TxtGuia is filled only after every write succeeds. Print, change and delete all
            ' depend on it being non-empty.
            TxtGuia.Text = WkRetornoFin
            MsgBox("Guia Gerada com sucesso!")

            BotaoInicio(ToolBotoes, Frame)

        Catch ex As Exception
            MsgBox("Ocorreu Algum Erro de Gravação!, Contate o Suporte Urgente!")
        End Try
    End Sub

    Private Sub txtValorTotalNota_TextChanged(sender As Object, e As EventArgs) Handles txtValorTotalNota.TextChanged

        TextBoxMoeda(txtValorTotalNota)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Removes whichever row is current and recalculates the totals. The count check prevents a
        ' removal on an empty grid.
        If GridItens.Rows.Count > 0 Then
            GridItens.Rows.Remove(GridItens.CurrentRow)
            obj_NotaEletronica_Escrituracao.SomarGrid()
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Columns are cleared each time the panel opens, so the next query in Button1_Click_1
            ' rebuilds the grid from scratch.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        Dim WkAchou As Integer = 0

        If TxtGuia.Text = "" Then Exit Sub

        ' The second button, No, is the default, so pressing Enter does not delete.
        If MsgBox("Confirma Exclusão da Guia: " & TxtGuia.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

            ' VERIFICA SE CONTÉM PAGAMENTO
            WkAchou = obj_NotaEletronica_Escrituracao.VerificaPagamento(TxtContribuinte.Text, TxtGuia.Text, dtpDataRecolhimentoGuia.Value.Year, dtpDataRecolhimentoGuia.Value.Month)

            If WkAchou > 0 Then
                MsgBox("Erro na Exclusão!, Guia consta Pagamento!")
                Exit Sub
            End If

            VerificaMovimento()
            If IsNothing(WkMovimento) Then
                MsgBox("Favor Abrir Movimento!")
                Exit Sub
            End If

            'Ano da guia é menor que o ano do movimento encerrado
            If IsDate(WkEncerrado) AndAlso Year(dtpDataRecolhimentoGuia.Value) < Year(WkEncerrado.Value) Then
                MsgBox("Erro na Exclusão, movimento encerrado!")
                Exit Sub
            End If


            ' The guide is removed before its sequence entries for the contributor. Afterwards the
            ' form is cleared and returned to the idle state.
            obj_NotaEletronica_Escrituracao.ExclusaoGuia(TxtGuia.Text)
            obj_NotaEletronica_Escrituracao.DeletaFinanSeq(TxtContribuinte.Text, TxtGuia.Text)

            MsgBox("Exclusão Efetuada com Sucesso!")
            Status = ""
            obj_NotaEletronica_Escrituracao.Limpar()
            BotaoInicio(ToolBotoes, Frame)


        End If
    End Sub


    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' The due-date range must be given with both ends or neither. The contributor combo value
        ' may be Nothing when no contributor is selected.
        If TxtDataInicial.Text <> "" And TxtDataFinal.Text = "" Then
            MsgBox("Intervalo de Vencimento Obrigatório!")
            TxtDataFinal.Focus()
            Exit Sub
        End If

        If TxtDataFinal.Text <> "" And TxtDataInicial.Text = "" Then
            MsgBox("Intervalo de Vencimento Obrigatório!")
            TxtDataInicial.Focus()
            Exit Sub
        End If
        obj_NotaEletronica_Escrituracao.AlimentaGrid(Me.DtGrid, TxtDataInicial.Text, TxtDataFinal.Text, CmbContribuinteCons.SelectedValue, TxtConsGuia.Text)
    End Sub

    Private Sub CmbContribuinteCons_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbContribuinteCons.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Delete
                ' The Delete key clears the contributor filter, so the search can run without one.
                CmbContribuinteCons.SelectedIndex = -1
        End Select

    End Sub

    Private Sub txtValorBase_KeyUp(sender As Object, e As KeyEventArgs) Handles txtValorBase.KeyUp
        Dim vlrBase As Decimal = 0
        Dim aliquota As Decimal = 0

        vlrBase = CDec(txtValorBase.Text)
        aliquota = CDec(txtAliquota.Text)

        If vlrBase <> 0 And aliquota <> 0 Then
            ' The tax is base ÷ 100 × rate, rounded to two places. For example, a base of 1000 at
            ' a rate of 5 gives 50. Assigning TxtValor.Text triggers its currency formatting.
            TxtValor.Text = Math.Round(vlrBase / 100 * aliquota, 2)
        End If
    End Sub

    Private Sub txtAliquota_KeyUp(sender As Object, e As KeyEventArgs) Handles txtAliquota.KeyUp
        Dim vlrBase As Decimal = 0
        Dim aliquota As Decimal = 0

        vlrBase = CDec(txtValorBase.Text)
        aliquota = CDec(txtAliquota.Text)

        If vlrBase <> 0 And aliquota <> 0 Then
            ' The same calculation runs from both fields, so editing either the base or the rate
            ' refreshes the tax value. Nothing is written while either one is zero.
            TxtValor.Text = Math.Round(vlrBase / 100 * aliquota, 2)
        End If
    End Sub

    Private Sub txtValorTotalNota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorTotalNota.KeyPress

        Dim Kcode As Short
        Kcode = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects. Setting Handled then stops the character from
        ' reaching the text box.
        Kcode = SoNumeros(Kcode)
        If (Kcode = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtValorBase_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorBase.KeyPress
        Dim Kcode As Short
        Kcode = Asc(e.KeyChar)
        Kcode = SoNumeros(Kcode)
        If (Kcode = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAliquota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquota.KeyPress
        Dim Kcode As Short
        Kcode = Asc(e.KeyChar)
        Kcode = SoNumeros(Kcode)
        If (Kcode = 0) Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress
        Dim Kcode As Short
        Kcode = Asc(e.KeyChar)
        Kcode = SoNumeros(Kcode)
        If (Kcode = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbContribuinte_LostFocus(sender As Object, e As EventArgs) Handles CmbContribuinte.LostFocus

        If TxtContribuinte.Text = "" Then
            ' Leaving the combo with no contributor code typed clears any selection shown in it.
            CmbContribuinte.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Delete
                CmbContribuinte.SelectedIndex = -1
        End Select

    End Sub

    Private Sub RaPrestador_CheckedChanged(sender As Object, e As EventArgs) Handles RaPrestador.CheckedChanged
        ' The labels name the counterparty according to the role chosen, matching the PRESTADOR or
        ' TOMADOR key used when saving.
        Label9.Text = "Contribuinte Prestador"
        Label2.Text = "CPF/CNPJ Tomador"
        Label8.Text = "Nome/Raz. Social Tomador"

    End Sub

    Private Sub RaTomador_CheckedChanged(sender As Object, e As EventArgs) Handles RaTomador.CheckedChanged
        Label9.Text = "Contribuinte Tomador"
        Label2.Text = "CPF/CNPJ Prestador"
        Label8.Text = "Nome/Raz. Social Prestador"

    End Sub

    Private Sub TxtCpfCnpj1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCpfCnpj1.KeyPress

        Dim Kcode As Short
        Kcode = Asc(e.KeyChar)
        Kcode = SoNumeros(Kcode)
        If (Kcode = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress


        Dim Kcode As Short
        Kcode = Asc(e.KeyChar)
        Kcode = SoNumeros(Kcode)
        If (Kcode = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus

        If TxtContribuinte.Text <> "" Then
            ' This works the same way as the tax code lookup. An empty return from
            ' BuscaContribuinte means the contributor exists, and any other value resets the
            ' fields.
            If obj_NotaEletronica_Escrituracao.BuscaContribuinte(TxtContribuinte.Text) = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte Inválido!")
                CmbContribuinte.SelectedValue = -1
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
            ' Blanking the code clears the combo and the contributor's detail fields.
            obj_NotaEletronica_Escrituracao.LimparDadosContribuinte()
        End If

    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            If TxtContribuinte.Text <> "" Then
                obj_NotaEletronica_Escrituracao.BuscaContribuinte(TxtContribuinte.Text)
            End If
        Catch ex As Exception


        End Try

    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' The selected guide is loaded first, then the toolbar returns to idle and the search
        ' panel is hidden.
        Carregar()


        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False

    End Sub

    Sub Carregar()
        Dim lngIndice As Integer

        Try
            ' GetFirstRow returns -1 when no row is selected, and in that case nothing is loaded.
            lngIndice = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If lngIndice > -1 Then
                ' The first cell holds the key. Val turns non-numeric text into 0 instead of
                ' raising an exception.
                obj_NotaEletronica_Escrituracao.Carregar(Val(DtGrid.Rows(lngIndice).Cells(0).Value))
            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click


        If TxtGuia.Text <> "" Then
            ' CHAMA TELA DO BOLETO PASSANDO OS PARÂMETROS
            With FrmEmissaoBoleto

                .TxtContribuinte.Text = TxtContribuinte.Text
                .TxtSistema.Text = 88
                .TxtSeqSistema.Text = TxtGuia.Text
                .TxtAno.Text = ""
                .TxtMes.Text = ""
                .TxtParcela.Text = ""
                .TxtCdDivida.Text = ""
                .TxtCdSubDivida.Text = ""
                .TxtDescricao_Debito.Text = "Guia Escrituracao: " & TxtGuia.Text
                .TxtTipo.Text = "escrituracao"

                .ShowDialog()
            End With

        End If

    End Sub

    Private Sub dtpDataRecolhimentoGuia_ValueChanged(sender As Object, e As EventArgs) Handles dtpDataRecolhimentoGuia.ValueChanged


    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' This is the same logic as the combo's SelectedIndexChanged handler, so typing into
            ' the combo also updates TxtContribuinte. Errors are ignored.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            If TxtContribuinte.Text <> "" Then
                obj_NotaEletronica_Escrituracao.BuscaContribuinte(TxtContribuinte.Text)
            End If
        Catch ex As Exception


        End Try

    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click

        If TxtGuia.Text <> "" Then
            Dim WkAchou As Integer = 0

            ' A change is refused when VerificaPagamento finds any payment for the guide's
            ' contributor, year and month.
            WkAchou = obj_NotaEletronica_Escrituracao.VerificaPagamento(TxtContribuinte.Text, TxtGuia.Text, dtpDataRecolhimentoGuia.Value.Year, dtpDataRecolhimentoGuia.Value.Month)

            If WkAchou > 0 Then
                MsgBox("Erro na Alteração!, Guia consta Pagamento ou Inscrita em Divida Ativa!")
            Else
                GrAlteracao.Visible = True
                TxtDtAlteracao.Focus()
                ' Disabling Frame and Panel1 leaves only the change group usable until Button4
                ' succeeds or Button5 cancels.
                Frame.Enabled = False
                Panel1.Enabled = False

            End If
        Else
            MsgBox("Favor Selecionar Guia para Alteração!")
        End If

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        GrAlteracao.Visible = False
        Frame.Enabled = True
        Panel1.Enabled = True

    End Sub

    Private Sub TxtDtAlteracao_LostFocus(sender As Object, e As EventArgs) Handles TxtDtAlteracao.LostFocus

        ' COMANDO USADO PARA ATUALIZAR VALORES AO MUDAR DATAS
        If GrAlteracao.Visible = True Then
            ' Values are recalculated only while the change group is visible, using the new
            ' collection date and the original due date.
            obj_NotaEletronica_Escrituracao.AtualizaValores(TxtDtAlteracao.Value.Date, TxtVencimento.Value.Date)

        End If

    End Sub

    Private Sub TxtDtAlteracao_ValueChanged(sender As Object, e As EventArgs) Handles TxtDtAlteracao.ValueChanged

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' COMANDO USADO PARA GRAVAR VALOR NO FINANCEIRO

        If MsgBox("Confirma Alteração da Data de Recolhimento da Guia " & TxtGuia.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

            ' Both the old and the new collection dates are sent, together with the correction,
            ' fine, interest and total boxes as they stand at confirmation. An empty return means
            ' success.
            Dim WkRetorno As String = obj_NotaEletronica_Escrituracao.atualiza_escrituracao(TxtGuia.Text, dtpDataRecolhimentoGuia.Value.Date, TxtDtAlteracao.Value.Date, txtCorrecaoISS.Text, txtMultaISS.Text, txtJurosISS.Text, TxtValorTotal.Text)

            If WkRetorno = "" Then

                MsgBox("Guia Atualizada com Sucesso!")
                GrAlteracao.Visible = False
                Frame.Enabled = True
                Panel1.Enabled = True

            Else
                MsgBox("Erro na Atualização da Guia!")

            End If
        End If

    End Sub

    Private Sub TxtDataInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataInicial.KeyPress

        Dim Kcode As Short
        Kcode = Asc(e.KeyChar)
        Kcode = SoNumeros(Kcode)
        If (Kcode = 0) Then
            e.Handled = True
        End If

        ' The slash is added when the text has 2 or 5 characters, before the key is inserted.
        ' Typing "3" after "12" therefore gives "12/3". Backspace (8) and rejected keys skip this
        ' step.
        If (Len(TxtDataInicial.Text) = 2 Or Len(TxtDataInicial.Text) = 5) And Kcode <> 8 And Kcode <> 0 Then
            TxtDataInicial.Text = TxtDataInicial.Text & "/"
            ' Putting the caret past the end makes the pending character go after the inserted
            ' slash.
            TxtDataInicial.SelectionStart = Len(TxtDataInicial.Text) + 1
        End If
    End Sub

    Private Sub TxtDataInicial_LostFocus(sender As Object, e As EventArgs) Handles TxtDataInicial.LostFocus

        If TxtDataInicial.Text <> "" Then
            ' An unparseable date is cleared and focus returns to the field, so Button1_Click_1
            ' only receives empty or valid dates.
            If IsDate(TxtDataInicial.Text) = False Then
                MsgBox("Data Inválida!")
                TxtDataInicial.Text = ""
                TxtDataInicial.Focus()
            End If
        End If

    End Sub

    Private Sub TxtDataInicial_TextChanged(sender As Object, e As EventArgs) Handles TxtDataInicial.TextChanged

    End Sub

    Private Sub TxtDataFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFinal.KeyPress
        Dim Kcode As Short

        Kcode = Asc(e.KeyChar)
        Kcode = SoNumeros(Kcode)
        If (Kcode = 0) Then
            e.Handled = True
        End If

        ' This follows the same dd/mm/yyyy masking as the initial date field.
        If (Len(TxtDataFinal.Text) = 2 Or Len(TxtDataFinal.Text) = 5) And Kcode <> 8 And Kcode <> 0 Then
            TxtDataFinal.Text = TxtDataFinal.Text & "/"
            TxtDataFinal.SelectionStart = Len(TxtDataFinal.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFinal_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFinal.LostFocus

        If TxtDataFinal.Text <> "" Then
            If IsDate(TxtDataFinal.Text) = False Then
                MsgBox("Data Inválida!")

                TxtDataFinal.Text = ""
                TxtDataFinal.Focus()
            End If
        End If
    End Sub

    Private Sub TxtConsGuia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConsGuia.KeyPress
        Dim Kcode As Short

        Kcode = Asc(e.KeyChar)
        Kcode = SoNumeros(Kcode)
        ' Only characters accepted by SoNumeros reach the guide search field.
        If (Kcode = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConsGuia_TextChanged(sender As Object, e As EventArgs) Handles TxtConsGuia.TextChanged

    End Sub
End Class
