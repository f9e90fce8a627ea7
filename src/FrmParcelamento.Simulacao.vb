Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient

Partial Public Class FrmParcelamento
    Inherits System.Windows.Forms.Form

    Protected objParcelamento As New dbParcelamento
    ''' <summary>
    ''' Tracks the first-instalment prompt: empty means not yet decided, "N" means the 400,00 offer
    ''' was declined, and "S" means the share was derived from a down payment. Any non-empty value
    ''' keeps the 400,00 prompt from showing again until the quantity drops to 1 or less.
    ''' </summary>
    Dim WPorcentagemPrimeira As String
    ''' <summary>
    ''' When "S", the quantity handler calls CalculaParametros before simulating, and the flag is
    ''' also handed to GerarSimulacao for the printed simulation.
    ''' </summary>
    Dim WVerificaParametros As String
    ''' <summary>
    ''' Passed to gera_honorario_grid together with the fee and the base value whenever a non-zero
    ''' fee is applied.
    ''' </summary>
    Dim WValorHonorarios As Decimal


    ''' <summary>
    ''' Recomputes the instalment plan each time the quantity changes. Setting the quantity again
    ''' from inside this handler raises the event again, so the handler can run nested within
    ''' itself.
    ''' </summary>
    Private Sub TxtQtdParcela_ValueChanged(sender As Object, e As EventArgs) Handles TxtQtdParcela.ValueChanged
        Dim WIntervalo As Decimal
        Dim WTipo_Pessoa As String

        WTipo_Pessoa = ""

        If Me.TxtContribuinte.Text <> "" Then
            ' Person type is looked up only when a contributor code is present and is passed on to
            ' CalculaParametros. CInt raises an error on text that is not numeric.
            WTipo_Pessoa = objParcelamento.BuscaTipoPessoa(CInt(Me.TxtContribuinte.Text))
        Else
            WTipo_Pessoa = ""
        End If

        If Me.TxtQtdParcela.Value > 1 Then
            Me.Button8.Enabled = True
            ' Offered only for firm code 15, and only when no share is typed and the prompt has
            ' not been decided yet.
            If CadSis.WkCodFirma = 15 And Me.txtprimeira.Text = "" And WPorcentagemPrimeira = "" Then
                Dim WValor, WResultado, WPorcento As Decimal

                WValor = CDec(Me.TxtValorCorrigido.Text)

                If WValor > 400 Then
                    If MsgBox("Calcular Primeira Parcela com valor de 400,00?", vbYesNo) = vbYes Then

                        ' Starts from the rounded percentage that yields 400,00 and then climbs in
                        ' steps of 0,01 until the result reaches 400. Example: at 3000 the start
                        ' is 13,33, which gives 399,90, so it moves to 13,34, which gives 400,20
                        ' and stops. At 1000 the start is 40,00, which gives exactly 400 and stops
                        ' at once.
                        WPorcento = Math.Round((40000 / WValor), 2)

                        While True
                            WResultado = (WValor * WPorcento) / 100

                            If WResultado >= 400 Then Exit While

                            WPorcento = WPorcento + 0.01
                        End While

                        Me.txtprimeira.Text = WPorcento
                    Else
                        ' Recording "N" keeps the question from being asked again on the next
                        ' quantity change.
                        WPorcentagemPrimeira = "N"
                        txtprimeira.Text = ""
                    End If
                End If
            End If

            'Verifica Soma da parcela ENTRADA COM PRIMEIRA PARCELA
            If Me.TxtVlrEntrada.Text <> "0,00" Then
                ' A down payment takes precedence over the 400,00 share because it overwrites
                ' txtprimeira. Its percentage is taken unrounded and only raised in steps of 0,01
                ' if the rounded amount falls short. Example: 250 on 1000 gives 25, which yields
                ' exactly 250 and stops at once.
                If CDec(Me.TxtVlrEntrada.Text) > 0 Then

                    Dim WPorcento, WResultado, WValor As Decimal

                    WValor = CDec(Me.TxtValorCorrigido.Text)

                    WPorcento = (CDec(Me.TxtVlrEntrada.Text) * 100) / WValor

                    While True
                        WResultado = Math.Round((WValor * WPorcento) / 100, 2)

                        If WResultado >= CDec(Me.TxtVlrEntrada.Text) Then Exit While

                        WPorcento = WPorcento + 0.01
                    End While

                    Me.txtprimeira.Text = WPorcento
                    ' Marking "S" stops the 400,00 prompt from replacing the share that came from
                    ' the down payment.
                    WPorcentagemPrimeira = "S"
                Else
                    ' A down-payment text that is not "0,00" but still converts to 0 or less sets
                    ' the share to 0.
                    Me.txtprimeira.Text = 0
                End If
            End If
            'Fim Verifica 


            If WVerificaParametros = "S" Then
                objParcelamento.CalculaParametros(Me.TxtQtdParcela.Value, Me.TxtVencimento.Value.Date, CmbSistema.SelectedValue, WTipo_Pessoa)
            End If

            ' Values are passed as text exactly as shown on screen, and the honorary fee is
            ' included. The limit check below reads row 0 of GridSimulacao after this call, so the
            ' grid must have at least one row at that point.
            objParcelamento.CalcularSimulacaoCorreto(TxtDataParcelamento.Value, TxtVencimento.Value, TxtQtdParcela.Value, CmbContribuinte.SelectedValue, Me.TxtValorCorrigido.Text, Me.TxtHonorario.Text)
            Me.PainelSimulacao.Visible = True

            WIntervalo = CDec(Me.TxtValorLimite.Text)

            If WIntervalo > 0 And Me.TxtQtdParcela.Value > 1 Then
                If CDec(Me.GridSimulacao.Rows(0).Cells("p_valor").Value) < WIntervalo Then
                    MsgBox("Valor da parcela inferior ao valor limite configurado no sistema!")
                    Me.TxtQtdParcela.Value = Me.TxtQtdParcela.Value - 1
                    Me.TxtValorLimite.Text = 0

                End If

            End If

        Else
            ' With a single instalment, the down payment, the share and the prompt flag are all
            ' reset, so a later increase starts the first-instalment logic from scratch.
            Me.Button8.Enabled = False
            Me.TxtVlrEntrada.Text = "0,00"
            txtprimeira.Text = ""
            WPorcentagemPrimeira = ""
            Me.PainelSimulacao.Visible = False

            If WVerificaParametros = "S" Then
                objParcelamento.CalculaParametros(Me.TxtQtdParcela.Value, Me.TxtVencimento.Value.Date, CmbSistema.SelectedValue, WTipo_Pessoa)
            End If

            Me.TxtValorLimite.Text = 0

        End If
    End Sub

    Private Sub BtSimulacao_Click(sender As Object, e As EventArgs) Handles BtSimulacao.Click
        PainelSimulacao.Visible = False
    End Sub

    ''' <summary>
    ''' Fills the booklet form's fields and opens it modally. The debt year, month and instalment
    ''' are left blank, and the description carries the system, the cadastre, the debt codes, the
    ''' address and the name returned for the plan.
    ''' </summary>
    Private Sub BtCarne_Click(sender As Object, e As EventArgs) Handles BtCarne.Click

        Dim str_texto As String = "N"
        Dim [wEnd] As String
        [wEnd] = ""

        Dim wNome As String

        wNome = ""


        FrmEmissaoBoleto.TxtContribuinte.Text = TxtContribuinte.Text

        str_texto = objParcelamento.VerificaCadastros()
        Me.TxtUnifica.Text = objParcelamento.VerificaSistemas

        ' When VerificaCadastros returns "S", the booklet is keyed by the plan number under system
        ' 100, or under 0 when VerificaSistemas returned anything other than "N". Otherwise it is
        ' keyed by the selected system and the starting cadastre.
        If str_texto = "S" Then
            If TxtUnifica.Text = "N" Then
                FrmEmissaoBoleto.TxtSistema.Text = 100
            Else
                FrmEmissaoBoleto.TxtSistema.Text = 0
            End If
            FrmEmissaoBoleto.TxtSeqSistema.Text = Me.TxtNrParcelamento.Text
        Else
            FrmEmissaoBoleto.TxtSistema.Text = CmbSistema.SelectedValue
            FrmEmissaoBoleto.TxtSeqSistema.Text = TxtCadastro.Text
        End If

        FrmEmissaoBoleto.TxtAno.Text = ""
        FrmEmissaoBoleto.TxtMes.Text = ""
        FrmEmissaoBoleto.TxtParcela.Text = ""

        FrmEmissaoBoleto.TxtCdDivida.Text = TxtWcddivida.Text
        FrmEmissaoBoleto.TxtCdSubDivida.Text = TxtWcdsubdivida.Text

        [wEnd] = objParcelamento.endereco_parcelado(TxtContribuinte.Text, CInt(CmbSistema.SelectedValue), TxtCadastro.Text)
        wNome = objParcelamento.LerParcelados(TxtNrParcelamento.Text)

        ' vbCr separates the heading from the debt details and vbCrLf puts the name on its own
        ' line.
        FrmEmissaoBoleto.TxtDescricao_Debito.Text = "PARCELAMENTO DÉBITOS -> " & CmbSistema.Text & vbCr & "Divida: Contrib.: " & CmbContribuinte.SelectedValue & "- Sistema: " & CmbSistema.SelectedValue & "- Cadastro: " & TxtCadastro.Text & "- Cd.: " & TxtWcddivida.Text & "- CSB: " & TxtWcdsubdivida.Text & " - " & [wEnd] & vbCrLf & wNome
        FrmEmissaoBoleto.TxtTipo.Text = ""
        FrmEmissaoBoleto.ShowDialog()

    End Sub



    ''' <summary>
    ''' Prints the request form for the current plan number, which is sent as both nr_parcelamento
    ''' and id_parc. This handler is where the booklet button gets enabled.
    ''' </summary>
    Private Sub BtRequerimento_Click(sender As Object, e As EventArgs) Handles BtRequerimento.Click

        Dim WReport As Stimulsoft.Report.StiReport

        WReport = New Stimulsoft.Report.StiReport
        WReport.Load(CadSis.wk_caminho_rel + "\rel_requerimento_parc.mrt")
        ' Clearing the design-time connections and adding a single "fonte_dados" on
        ' CadSis.rel_caminho makes the report read from the configured database.
        WReport.Dictionary.Databases.Clear()
        WReport.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        WReport.Dictionary.Variables.Item("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        WReport("exercicio") = CadSis.WkExercicio
        WReport("nr_parcelamento") = Me.TxtNrParcelamento.Text
        WReport("id_parc") = Me.TxtNrParcelamento.Text


        WReport.Compile()
        WReport.Show()
        BtCarne.Enabled = True

    End Sub


    ''' <summary>
    ''' SoNumeros returns 0 for keys it rejects, and marking the event handled discards that
    ''' keystroke. The same pattern guards the other numeric boxes below.
    ''' </summary>
    Private Sub TxtMes_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim wasc As Short

        wasc = Asc(e.KeyChar)
        wasc = ValidaTextBox.SoNumeros(wasc)
        If wasc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_LostFocus(sender As Object, e As EventArgs) Handles TxtMes.LostFocus
        Try
            ' With Option Strict off, the text is converted to a number for each comparison. Empty
            ' or non-numeric text raises a conversion error that the empty Catch swallows, so no
            ' message appears and the field stays as typed.
            If TxtMes.Text < 1 OrElse TxtMes.Text > 12 OrElse TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If

        Catch
        End Try

    End Sub


    Private Sub TxtDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesconto.KeyPress
        Dim wasc As Short

        wasc = Asc(e.KeyChar)
        wasc = ValidaTextBox.SoNumeros(wasc)
        If wasc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDesconto_TextChanged(sender As Object, e As EventArgs) Handles TxtDesconto.TextChanged
        Utils.TextBoxMoeda(TxtDesconto)
    End Sub

    ''' <summary>
    ''' Works as a toggle with three states: an open panel is closed; the "Desfazer" caption reloads
    ''' the debts with the current filters, discarding the change; otherwise the value panel opens
    ''' at a fixed position.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If GridItens.Rows.Count = 0 Then Exit Sub
        ' The literal "0,00" matches the comma-decimal format used across these money boxes, and
        ' nothing is done when the corrected value is zero.
        If Me.TxtValorCorrigido.Text <> "0,00" Then
            If FrameAlteraValor.Visible Then
                FrameAlteraValor.Visible = False
            Else
                If Me.Button2.Text = "Desfazer" Then
                    Me.Button2.Text = "Altera Vlr."
                    objParcelamento.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, Me.TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, TxtVencimento.Value, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, Me.TxtDesconto.Text, Me.ChCorrente.Checked)
                Else
                    FrameAlteraValor.Top = 288
                    FrameAlteraValor.Left = 480
                    FrameAlteraValor.Visible = True

                    Me.TxtNovoValor.Text = "0,00"
                    Me.TxtVlrAtual.Text = Me.TxtValorCorrigido.Text
                    Me.TxtNovoValor.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        FrameAlteraValor.Visible = False

    End Sub

    Private Sub TxtNovoValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNovoValor.KeyPress
        Dim wasc As Short
        wasc = Asc(e.KeyChar)
        wasc = ValidaTextBox.SoNumeros(wasc)
        If wasc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtNovoValor_TextChanged(sender As Object, e As EventArgs) Handles TxtNovoValor.TextChanged
        Utils.TextBoxMoeda(TxtNovoValor)
    End Sub

    ''' <summary>
    ''' The new value is compared with the original value in TxtValor. A higher value goes to
    ''' NovoValor together with the sum of correction, fine and interest, while a lower one becomes
    ''' a uniform discount. After either path the caption becomes "Desfazer", so the next click on
    ''' Button2 undoes the change.
    ''' </summary>
    Private Sub BtAlteraValor_Click(sender As Object, e As EventArgs) Handles BtAlteraValor.Click
        If CDec(Me.TxtNovoValor.Text) = CDec(Me.TxtValor.Text) Then
            MsgBox("Novo Valor Inválido!")
        Else
            If CDec(Me.TxtNovoValor.Text) > CDec(Me.TxtValor.Text) Then
                objParcelamento.NovoValor(TxtValor.Text, TxtVlrAtual.Text, TxtNovoValor.Text, CDec(Me.TxtCorrecao.Text) + CDec(Me.TxtMulta.Text) + CDec(Me.TxtJuros.Text))
            Else
                Dim WNovoValor, WCalcula As Decimal

                WCalcula = 0
                WNovoValor = 0

                ' The discount is measured against the current corrected value. Example: 1000
                ' lowered to 800 gives 200, and 200*100/1000 = 20,00%, which is sent as all four
                ' percentages.
                WNovoValor = CDec(Me.TxtVlrAtual.Text) - CDec(Me.TxtNovoValor.Text)

                WCalcula = Math.Round(((WNovoValor * 100) / CDec(Me.TxtVlrAtual.Text)), 2)

                objParcelamento.GerarDescontoAlteracao(WNovoValor, WCalcula, WCalcula, WCalcula, WCalcula, "S", "")
            End If
            FrameAlteraValor.Visible = False
            Me.Button2.Text = "Desfazer"
        End If

    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged
    End Sub

    Private Sub TxtAnoFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoFinal.KeyPress
        Dim wasc As Short
        wasc = Asc(e.KeyChar)
        wasc = ValidaTextBox.SoNumeros(wasc)
        If wasc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the header checkbox state to every debt row through MarcarTodos.
    ''' </summary>
    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        objParcelamento.MarcarTodos(ch_sel.Checked)

    End Sub

    ''' <summary>
    ''' Toggles the fee panel; it only opens when there are debt items, and it always opens with a
    ''' zero fee typed in.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If GridItens.Rows.Count = 0 Then Exit Sub
        If FraHonorario.Visible Then
            FraHonorario.Visible = False
        Else
            FraHonorario.Top = 180
            FraHonorario.Left = 480
            FraHonorario.Visible = True

            Me.TxtVlrHonorario.Text = "0,00"
            Me.TxtVlrHonorario.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A non-zero fee is added to the corrected value and spread over the grid, while "0,00"
    ''' removes the fee applied before. Example: 1000 plus a fee of 100 gives 1100, and entering
    ''' 0,00 afterwards subtracts the 100 and returns to 1000.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Me.TxtVlrHonorario.Text <> "0,00" Then
            Me.TxtValorCorrigido.Text = CDec(Me.TxtValorCorrigido.Text) - CDec(Me.TxtHonorario.Text) + CDec(Me.TxtVlrHonorario.Text)
            Me.TxtHonorario.Text = Me.TxtVlrHonorario.Text

            If Me.TxtHonorario.Text <> "0,00" Then
                objParcelamento.gera_honorario_grid(CDec(Me.TxtHonorario.Text), CDec(Me.TxtValor.Text), WValorHonorarios)
            End If
        Else
            Me.TxtValorCorrigido.Text = CDec(Me.TxtValorCorrigido.Text) - CDec(Me.TxtHonorario.Text)
            Me.TxtHonorario.Text = "0,00"
        End If
        FraHonorario.Visible = False
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        FraHonorario.Visible = False
    End Sub

    Private Sub TxtVlrAtual_TextChanged(sender As Object, e As EventArgs) Handles TxtVlrAtual.TextChanged

    End Sub

    Private Sub TxtVlrHonorario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVlrHonorario.KeyPress
        Dim wasc As Short
        wasc = Asc(e.KeyChar)
        wasc = ValidaTextBox.SoNumeros(wasc)
        If wasc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtVlrHonorario_TextChanged(sender As Object, e As EventArgs) Handles TxtVlrHonorario.TextChanged
        Utils.TextBoxMoeda(TxtVlrHonorario)
    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged
    End Sub


    ''' <summary>
    ''' Copies the chosen contributor code into the text box. Any error raised while reading the
    ''' selected value is ignored, which leaves the text box unchanged.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try

    End Sub

    Private Sub BtAdcContribuinte_Click(sender As Object, e As EventArgs) Handles BtAdcContribuinte.Click

        FrmContribuinte.ShowDialog()
    End Sub

    ''' <summary>
    ''' Saves a simulation for the current filters and prints it. GerarSimulacao returns the key of
    ''' the saved rows, and an empty key means nothing was generated, so only the error message is
    ''' shown.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If GridItens.Rows.Count = 0 Then Exit Sub

        Dim WChave As String
        WChave = ""
        WChave = objParcelamento.GerarSimulacao(Me.TxtDataParcelamento.Value.Date, Me.TxtVencimento.Value.Date, Me.TxtContribuinte.Text, Me.CmbSistema.SelectedValue, Me.WVerificaParametros)

        If WChave <> "" Then

            Dim objReport As Stimulsoft.Report.StiReport
            Dim wqr As String

            objReport = New Stimulsoft.Report.StiReport
            objReport.Load(CadSis.wk_caminho_rel + "\rel_simulacao_parcelamento.mrt")
            objReport.Dictionary.Databases.Clear()
            objReport.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
            objReport.Dictionary.Variables.Item("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
            objReport("wusuario") = CadSis.WkCodUsuario
            objReport("wchave") = WChave

            Dim DataBand As Stimulsoft.Report.Components.StiDataBand
            DataBand = objReport.GetComponentByName("DataBand1")
            Dim sqlSource As Stimulsoft.Report.Dictionary.StiSqlSource

            sqlSource = DataBand.DataSource
            wqr = ""

            ' The query for DataBand1 is replaced at run time so that it reads only the rows saved
            ' under this key by the current user, joined with the contributor and system names.
            wqr = "SELECT tb_tmp_simulacao_parc.chave, tb_tmp_simulacao_parc.data_parcelamento, tb_tmp_simulacao_parc.vencimento, tb_tmp_simulacao_parc.sistema, tb_tmp_simulacao_parc.seqsistema, tb_tmp_simulacao_parc.ano, tb_tmp_simulacao_parc.mes, tb_tmp_simulacao_parc.parcela, tb_tmp_simulacao_parc.cddivida, tb_tmp_simulacao_parc.cdsubdivida, tb_tmp_simulacao_parc.valor, tb_tmp_simulacao_parc.correcao, tb_tmp_simulacao_parc.multa, tb_tmp_simulacao_parc.juros, tb_tmp_simulacao_parc.outros, tb_tmp_simulacao_parc.valor_corrigido, tb_tmp_simulacao_parc.data_geracao, tb_tmp_simulacao_parc.localizacao, tb_tmp_simulacao_parc.contribuinte, tb_contribuinte.nome, tb_contribuinte.cpf, tb_contribuinte.rg,tb_contribuinte.cnpj,tb_sistemas.descricao FROM tb_tmp_simulacao_parc INNER JOIN tb_contribuinte ON tb_tmp_simulacao_parc.contribuinte = tb_contribuinte.codigo inner join tb_sistemas on tb_tmp_simulacao_parc.sistema = tb_sistemas.codigo where tb_tmp_simulacao_parc.chave = '" & WChave & "' and tb_tmp_simulacao_parc.usuario= " & CadSis.WkCodUsuario
            sqlSource.SqlCommand = wqr
            objReport.Compile()
            objReport.Show()
        Else
            MsgBox("Erro na geração do Relatório!")

        End If


    End Sub

    ''' <summary>
    ''' Opens the contributor search modally. When a code comes back, it is written to both the text
    ''' box and the combo; when nothing is returned, focus goes back to the code field.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim f As FrmPesquisaContribuinte
        f = New FrmPesquisaContribuinte
        Dim resultadoDialogo As DialogResult
        resultadoDialogo = f.ShowDialog()

        Dim strValorRetorno As String
        strValorRetorno = f.codContrib

        If strValorRetorno = Nothing Or strValorRetorno = "" Then
            Me.TxtContribuinte.Focus()
        Else
            Me.TxtContribuinte.Text = strValorRetorno
            CmbContribuinte.SelectedValue = CInt(strValorRetorno)

        End If

    End Sub

    Private Sub TxtAnoFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtAnoFinal.TextChanged

    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        FrameEntrada.Visible = False

    End Sub


    ''' <summary>
    ''' Reformats the down payment as a money value on every edit. The quantity handler treats
    ''' "0,00" as no down payment.
    ''' </summary>
    Private Sub TxtVlrEntrada_TextChanged(sender As Object, e As EventArgs) Handles TxtVlrEntrada.TextChanged
        Utils.TextBoxMoeda(TxtVlrEntrada)

    End Sub

    Private Sub TxtVlrEntrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVlrEntrada.KeyPress
        Dim wasc As Short
        wasc = Asc(e.KeyChar)
        wasc = ValidaTextBox.SoNumeros(wasc)
        If wasc = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
