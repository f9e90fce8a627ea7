''' <summary>
''' Lists installment agreements in a grid, shows the installments of the selected one, prints them
''' as a Stimulsoft report, and reverses a selected agreement. Every query and update goes through
''' the single objParcelamentoEstorno instance. The search button and the end of a reversal both
''' call Consulta with the same filter fields, so both refill DtGrid from the same inputs. Carregar
''' reads the selected grid row into DtGrid1. The reversal calls four data methods in a fixed order,
''' and each runs only if the previous one returned an empty string. The field ID is shared by both
''' paths.
''' </summary>
Public Class FrmParcelamentoEstorno
    Protected objParcelamentoEstorno As New dbParcelamentoEstorno
    ''' <summary>
    ''' Carregar sets this to the selected row's index, and Button5 sets it to the row's "id" cell,
    ''' so its meaning depends on which handler ran last.
    ''' </summary>
    Protected ID As Integer
    ''' <summary>
    ''' The contributor and system lists are filled before Limpar runs, and the cursor then starts
    ''' in the initial-date box.
    ''' </summary>
    Private Sub FrmParcelamentoEstorno_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objParcelamentoEstorno.AlimentaContribuinte()
        objParcelamentoEstorno.AlimentaSistema()
        objParcelamentoEstorno.Limpar()
        TxtDataIni.Focus()
    End Sub
    ''' <summary>
    ''' An exception from reading SelectedValue is discarded, so the code box keeps its previous
    ''' text.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' SoNumeros returning 0 marks the key as rejected, and Handled = True keeps that character out
    ''' of the box.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty return from BuscaContribuinte means the code was found. An unknown code clears the
    ''' box, and that also triggers TextChanged, which deselects the combo.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> ("") Then
            Dim vRetorno As String
            vRetorno = objParcelamentoEstorno.BuscaContribuinte(TxtContribuinte.Text)
            If vRetorno = ("") Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ("")
                TxtContribuinte.Focus()
            End If
        End If
        ' Covers both a box left empty and one just cleared by the failed lookup, so the combo
        ' never shows a contributor the box does not hold.
        If TxtContribuinte.Text = ("") Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The dates are both-or-neither. If only the start date is filled, the search is refused.
        ' If both are empty, the search runs with no date filter.
        If TxtDataIni.Text <> ("") Or TxtDataFin.Text <> ("") Then
            If TxtDataIni.Text = ("") Or TxtDataFin.Text = ("") Then
                MsgBox("Intervalo de Datas Obrigatório!")
                Exit Sub
            End If
        End If
        ' Consulta runs on the UI thread, so Refresh forces the loading image to paint before the
        ' call blocks, and again after it returns.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        objParcelamentoEstorno.Consulta(DtGrid, TxtDataIni.Text, TxtDataFin.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtContribuinte.Text, TxtId.Text)
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

    End Sub
    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the detail panel at the form's top-left only when the grid has rows, and resets the
    ''' caption before Carregar fills it.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If DtGrid.Rows.Count > 0 Then
            GrDetalhamento.Top = 0
            GrDetalhamento.Left = 7
            GrDetalhamento.Visible = True
            lbldescricao.Text = ("")
            Carregar()
        End If
    End Sub
    ''' <summary>
    ''' GetFirstRow returns -1 when no row is selected, and the panel then stays empty. Cell 0
    ''' supplies the agreement number, used both for the query and in the caption, and cell 7
    ''' supplies the contributor shown in the caption.
    ''' </summary>
    Sub Carregar()
        Try
            Dim indice As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If indice > -1 Then
                ID = indice
                objParcelamentoEstorno.DetalhamentoParcelamento(DtGrid1, DtGrid.Rows(indice).Cells(0).Value)
                lbldescricao.Text = "N° Parcelamento: " & DtGrid.Rows(indice).Cells(0).Value &
                    " Contribuinte: " & DtGrid.Rows(indice).Cells(7).Value
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the columns makes the next detail load rebuild DtGrid1 from scratch.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        GrDetalhamento.Visible = False
        DtGrid1.Columns.Clear()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim detalhado As Boolean = False
        Dim detalhar As Boolean = True

        If DtGrid.Rows.Count > 0 Then

            ' The first prompt defaults to No. Yes prints only the selected agreement. No leads to
            ' a second prompt, where No disables the detail band.
            If MsgBox("Deseja Imprimir somente registro selecionado?", vbYesNo + vbDefaultButton2) = vbYes Then
                detalhado = True
            Else
                If MsgBox("Imprimir relatório Detalhado?", vbYesNo) = vbNo Then
                    detalhar = False
                End If
                detalhado = False
            End If

            Dim sqlband As Stimulsoft.Report.Dictionary.StiSqlSource
            Dim sql As Stimulsoft.Report.Components.StiDataBand
            Dim rep As Stimulsoft.Report.StiReport
            Dim sSql As String = ""


            rep = New Stimulsoft.Report.StiReport
            ' The report's connections are replaced by one named "fonte_dados" built from
            ' rel_caminho, so that name must match the data source inside the .mrt file.
            rep.Load(wk_caminho_rel & "\rel_consulta_parcelamento.mrt")
            rep.Dictionary.Databases.Clear()
            rep.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            rep.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario


            If detalhado = True Then
                ' Only the first selected row is printed. The dates are passed only when both
                ' boxes are filled.
                Dim indice As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

                rep("parcelamento") = DtGrid.Rows(indice).Cells(0).Value
                ' The agreement prints without dates too, as searching allows empty dates.
                If TxtDataIni.Text <> ("") And TxtDataFin.Text <> ("") Then
                    rep("dataini") = CDate(TxtDataIni.Text)
                    rep("datafin") = CDate(TxtDataFin.Text)
                End If
            Else
                ' The list is filtered BETWEEN @dataini and @datafin, so it needs both dates.
                If TxtDataIni.Text = ("") Or TxtDataFin.Text = ("") Then
                    MsgBox("Intervalo de Datas Obrigatório!")
                    TxtDataIni.Focus()
                    Exit Sub
                End If

                ' This band's SQL source is kept so its SqlCommand can be replaced below.
                sql = rep.GetComponentByName("DataBand1")
                sqlband = sql.DataSource

                ' Each vbTab acts as SQL whitespace, including the one before FROM. Qtd_Paga
                ' counts financial rows with a payment date for the same record and debt codes. It
                ' matches the same system, or system 0 when cddivida_parc is 99.
                sSql = "SELECT dbo.tb_parcelamento.id, dbo.tb_parcelamento.data, dbo.tb_parcelamento.hora," _
                 & "dbo.tb_parcelamento.data_parcelamento,dbo.tb_parcelamento.vencimento," _
                 & vbTab & "dbo.tb_parcelamento.qtd_parcela,(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=dbo.tb_parcelamento.cadastro and finan.cddivida=dbo.tb_parcelamento.cddivida_parc and finan.cdsubdivida=dbo.tb_parcelamento.cdsubdivida_parc and not finan.pagamento is null) as Qtd_Paga," _
                 & vbTab & "dbo.tb_parcelamento.contribuinte," _
                 & vbTab & "dbo.tb_contribuinte.nome," _
                 & vbTab & "dbo.tb_contribuinte.cpf," _
                 & vbTab & "dbo.tb_contribuinte.rg," _
                 & vbTab & "dbo.tb_contribuinte.cnpj," _
                & vbTab & "dbo.tb_parcelamento.sistema," _
                & vbTab & "dbo.tb_sistemas.descricao," _
                & vbTab & "dbo.tb_parcelamento.cadastro," _
                & vbTab & "dbo.tb_parcelamento.valor," _
                & vbTab & "dbo.tb_parcelamento.correcao," _
                & vbTab & "dbo.tb_parcelamento.multa," _
                & vbTab & "dbo.tb_parcelamento.juros,dbo.tb_parcelamento.desconto,dbo.tb_parcelamento.valor_desconto," _
                & vbTab & "dbo.tb_parcelamento.valor_corrigido," _
                & vbTab & "dbo.tb_parcelamento.cddivida_parc," _
                & vbTab & "dbo.tb_parcelamento.cdsubdivida_parc," _
                & vbTab & "dbo.tb_parcelamento.usuario," _
                & vbTab & "dbo.tb_parcelamento.data_exclusao," _
                & vbTab & "dbo.tb_parcelamento.usuario_exclusao," _
                & vbTab & "dbo.tb_parcelamento_det.parcela," _
                & vbTab & "dbo.tb_parcelamento_det.cddivida," _
                & vbTab & "dbo.tb_parcelamento_det.cdsubdivida," _
                & vbTab & "dbo.tb_parcelamento_det.vencimento AS vencimentodet," _
                & vbTab & "dbo.tb_parcelamento_det.valor AS valordet," _
                & vbTab & "dbo.tb_parcelamento_det.correcao AS correcaodet," _
                & vbTab & "dbo.tb_parcelamento_det.multa AS multadet," _
                & vbTab & "dbo.tb_parcelamento_det.juros AS jurosdet," _
                & vbTab & "dbo.tb_parcelamento_det.valor_corrigido AS valor_corrigidodet," _
                & vbTab & "dbo.tb_parcelamento_det.mes," _
                & vbTab & "dbo.tb_parcelamento_det.ano,dbo.tb_parcelamento_det.id as iddet,dbo.tb_cadastro_financeiro.ano_certidao, dbo.tb_cadastro_financeiro.numero_certidao" _
                & vbTab & "FROM dbo.tb_parcelamento INNER JOIN dbo.tb_parcelamento_det ON dbo.tb_parcelamento.id = dbo.tb_parcelamento_det.id INNER JOIN dbo.tb_contribuinte ON dbo.tb_parcelamento.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_sistemas ON dbo.tb_parcelamento.sistema = dbo.tb_sistemas.codigo INNER JOIN dbo.tb_cadastro_financeiro ON dbo.tb_cadastro_financeiro.sistema = dbo.tb_parcelamento.sistema AND dbo.tb_cadastro_financeiro.seqsistema = dbo.tb_parcelamento.cadastro AND dbo.tb_cadastro_financeiro.ano = dbo.tb_parcelamento_det.ano AND dbo.tb_cadastro_financeiro.mes = dbo.tb_parcelamento_det.mes AND dbo.tb_cadastro_financeiro.parcela = dbo.tb_parcelamento_det.parcela AND dbo.tb_cadastro_financeiro.cddivida = dbo.tb_parcelamento_det.cddivida AND dbo.tb_cadastro_financeiro.cdsubdivida = dbo.tb_parcelamento_det.cdsubdivida" _
                & " WHERE dbo.tb_parcelamento.data_parcelamento BETWEEN @dataini and @datafin"
                ' The system filter uses the combo's SelectedValue whenever its text is not empty.
                If CmbSistema.Text <> ("") Then
                    sSql = sSql & " and tb_parcelamento.sistema = " & CmbSistema.SelectedValue
                End If
                If TxtCadastro.Text <> ("") Then
                    ' CLng turns the typed text into a number before it is concatenated. For
                    ' example, "0123" becomes "and tb_parcelamento.cadastro = 123".
                    sSql = sSql & " and tb_parcelamento.cadastro = " & CLng(TxtCadastro.Text)
                End If
                ' Rows with a deletion date are always left out of the list report.
                sSql = sSql & " and tb_parcelamento.data_exclusao is null "
                If TxtContribuinte.Text <> ("") Then
                    sSql = sSql & " and tb_parcelamento.contribuinte = " & CLng(TxtContribuinte.Text)
                End If
                sSql = sSql & " order by dbo.tb_parcelamento.data_parcelamento"

                sql = rep.GetComponentByName("DataBand1")
                ' With detalhar False, the data band is disabled, so its installment rows do not
                ' print.
                sql.FilterOn = False
                If detalhar = True Then
                Else
                    sql.Enabled = False
                End If

                ' These report values feed @dataini and @datafin in the BETWEEN clause. CDate
                ' depends on the LostFocus checks having kept only valid dates.
                rep("dataini") = CDate(TxtDataIni.Text)
                rep("datafin") = CDate(TxtDataFin.Text)
                sqlband.SqlCommand = sSql
            End If


            ' Compilation comes after every value and the SQL are set, so the shown report
            ' reflects them.
            rep.Compile()
            rep.Show()



        End If
    End Sub

    ''' <summary>
    ''' An invalid date is erased and the cursor is sent back, so the print and search code only
    ''' ever see empty or valid dates.
    ''' </summary>
    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        If TxtDataIni.Text <> ("") Then
            If Not IsDate(TxtDataIni.Text) Then
                MsgBox("Data Inválida!")
                TxtDataIni.Text = ""
                TxtDataIni.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' KeyPress fires before the typed character is inserted. At length 2 or 5, a slash is
        ' appended and the caret is moved to the end, so the digit lands after it. For example,
        ' with "01" in the box, typing 0 gives "01/0". Backspace (8) and rejected keys add no
        ' slash.
        If Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5 Then
            If KeyAscii <> 8 And KeyAscii <> 0 Then
                TxtDataIni.Text = TxtDataIni.Text & "/"
                TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing a date in the picker overwrites the text with the current culture's short date
    ''' format.
    ''' </summary>
    Private Sub dtpDataIni_ValueChanged(sender As Object, e As EventArgs) Handles dtpDataIni.ValueChanged
        TxtDataIni.Text = dtpDataIni.Value.ToShortDateString
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        If TxtDataFin.Text <> ("") Then
            If Not IsDate(TxtDataFin.Text) Then
                MsgBox("Data Inválida!")
                TxtDataFin.Text = ""
                TxtDataFin.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' Same slash insertion as the initial date: at lengths 2 and 5, before an accepted key
        ' other than backspace.
        If Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5 Then
            If KeyAscii <> 8 And KeyAscii <> 0 Then
                TxtDataFin.Text = TxtDataFin.Text & "/"
                TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing a date in the picker overwrites the text with the current culture's short date
    ''' format.
    ''' </summary>
    Private Sub dtpDataFin_ValueChanged(sender As Object, e As EventArgs) Handles dtpDataFin.ValueChanged
        TxtDataFin.Text = dtpDataFin.Value.ToShortDateString
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim strRetorno As String = ""
        Dim contribuinte As Integer
        Dim sistema As Integer
        Dim cadastro As Double
        Dim divida_parc As Integer
        Dim subDivida_parc As Integer
        Dim dataParcelamento As Date
        Dim vlNaoDisponivel As Decimal = 0

        ' The checks read WkMovimento and WkEncerrado after VerificaMovimento. Reversal needs an
        ' open movement, and today must be later than the closed date. A closed date equal to
        ' today is refused.
        VerificaMovimento()
        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If
        If Now.Date <= WkEncerrado Then
            MsgBox("Data da Exclusão Inválida, movimento encerrado!")
            Exit Sub
        End If
        If DtGrid.Rows.Count > 0 Then

            If MsgBox("Esta operação volta o débito origem parcelado descontando valores já pago(s) no parcelamento, " & "Deseja Continuar?", vbYesNo + vbDefaultButton2) = vbNo Then
                MsgBox("Operação Cancelada")
                Exit Sub
            End If

            ' The values come from CurrentRow, the focused row, rather than the selection. The
            ' column names must match those Consulta puts in DtGrid.
            contribuinte = DtGrid.CurrentRow.Cells("contribuinte").Value
            sistema = DtGrid.CurrentRow.Cells("sistema").Value
            cadastro = DtGrid.CurrentRow.Cells("cadastro").Value
            divida_parc = DtGrid.CurrentRow.Cells("cddivida_parc").Value
            subDivida_parc = DtGrid.CurrentRow.Cells("cdsubdivida_parc").Value
            dataParcelamento = DtGrid.CurrentRow.Cells("data_parcelamento").Value
            ID = DtGrid.CurrentRow.Cells("id").Value
            '
            'SOMATÓRIO DO VALOR PAGO
            vlNaoDisponivel = objParcelamentoEstorno.SomaValorPago(sistema, cadastro, _
                                                                   divida_parc, subDivida_parc)
            'CANCELAR FINANCEIRO
            strRetorno = objParcelamentoEstorno.CancelarSeq(sistema, cadastro, _
                                                                divida_parc, subDivida_parc,
                                                                Now)
            ' Each step signals success with an empty string. The chain stops at the first failure
            ' with its own message, and nothing here reverses the steps that already ran.
            If strRetorno = ("") Then
                'INCLUIR REGISTRO DE CANCELAMENTO NO FINANCEIRO
                strRetorno = objParcelamentoEstorno.GravaCancelamentoFinan(sistema, CStr(cadastro), _
                                                                           CStr(divida_parc), CStr(subDivida_parc), CStr(Now))
                If strRetorno = ("") Then
                    'VOLTAR ITENS ORIGEM
                    strRetorno = objParcelamentoEstorno.VoltarDebitosOrigem(sistema, cadastro,
                                                                         divida_parc, subDivida_parc,
                                                                         dataParcelamento, _
                                                                         vlNaoDisponivel)
                    If strRetorno = ("") Then
                        ' A failure here shows a message but does not exit. The non-empty
                        ' strRetorno then skips the success message and the refresh.
                        strRetorno = objParcelamentoEstorno.atualizaParcelamento(ID, Now.Date)
                        If strRetorno <> "" Then
                            MsgBox("Problemas na baixa do parcelamento, entre em contato com o suporte técnico!")
                        End If
                    Else
                        MsgBox("Problemas na geração da origem do débito, entre em contato com o suporte técnico!")
                        Exit Sub
                    End If
                Else
                    MsgBox("Problemas no cancelamento do Financeiro, entre em contato com o suporte técnico!")
                    Exit Sub
                End If
            Else
                MsgBox("Problemas no cancelamento do FinanceiroDet, entre em contato com o suporte técnico!")
                Exit Sub
            End If

            ' The grid is reloaded with the same filters, so the refreshed list reflects the
            ' reversal.
            If strRetorno = ("") Then
                MsgBox("Operação Concluída com Sucesso!")
                PictureCarregando.Visible = True
                PictureCarregando.Refresh()
                objParcelamentoEstorno.Consulta(DtGrid, TxtDataIni.Text, TxtDataFin.Text, CmbSistema.SelectedValue, _
                                            TxtCadastro.Text, TxtContribuinte.Text, TxtId.Text)
                PictureCarregando.Visible = False
                PictureCarregando.Refresh()
            End If
        Else
            MsgBox("Nenhum Registro Selecionado para Estorno!")
        End If

    End Sub

    ''' <summary>
    ''' Only digits are accepted in the id filter.
    ''' </summary>
    Private Sub TxtId_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtId.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim frmContrib As New FrmPesquisaContribuinte
        ' The dialog result is not checked; the code is read from codContrib. For a String,
        ' comparing with Nothing is the same as comparing with "", so a cancelled or empty search
        ' just returns the cursor to the code box.
        Dim dr As DialogResult = frmContrib.ShowDialog()
        Dim vCodigo As String = frmContrib.codContrib
        If vCodigo = Nothing Or vCodigo = ("") Then
            TxtContribuinte.Focus()
        Else
            TxtContribuinte.Text = vCodigo
            CmbContribuinte.SelectedValue = CInt(vCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Clearing the code deselects the contributor combo by setting -1.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = ("") Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub
End Class
