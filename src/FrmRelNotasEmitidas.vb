' Builds and shows a report of issued notes (notas_emitidas joined with cadfiscal and itens_nota)
' filtered by the options on the form. The print handler checks the date range, turns the radio
' buttons, combos and check box into extra WHERE conditions appended to one SQL string, loads the
' detailed or summary .mrt template, replaces its databases and puts the SQL into DataBand1's
' source before compiling and showing it. The CPF/CNPJ text box and CmbCadFiscal are kept in step
' by their handlers, each writing into the other. The load handler calls AlimentaCadastroFiscal
' and then Limpar on objRelNotasEmitidas.
Imports Stimulsoft.Report
Public Class FrmRelNotasEmitidas
    ''' <summary>
    ''' Helper shared by the handlers: it gives the connection string, the CPF/CNPJ lookup and the
    ''' load-time setup.
    ''' </summary>
    Protected objRelNotasEmitidas As New dbRelNotasEmitidas

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim wtipo As Integer = 0
        Dim data1 As Date
        Dim data2 As Date
        Dim vp_conexao As String = ""
        Dim wqry As String = ""


        ' These values come from the controls' Text through implicit conversion and are used only
        ' for the range check; the query itself uses the controls' Value.
        data1 = dtDataInicial.Text
        data2 = dtDataFinal.Text

        ' Equal dates pass, so a one-day range is allowed.
        If data1 > data2 Then
            ' a data inicial é maior que a data final ... enviar a mensagem de erro e nao prosseguir.
            MsgBox("Data inicial não pode ser maior que a data final!")
            dtDataInicial.Focus()
        Else

            ' If no radio button is checked, wtipo keeps 0 and the report covers all notes.
            If RaTodas.Checked Then wtipo = 0
            If RaCanceladas.Checked Then wtipo = 1
            If RaNCanceladas.Checked Then wtipo = 2

            ' Answering No leaves before any connection or report work is done.
            If MsgBox("Este relatório pode demorar alguns minutos, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If

            vp_conexao = objRelNotasEmitidas.VerConexao()

            ' Both ends are inclusive and the cast drops the time of DATAEMISSAO, so the same
            ' start and end date select that whole day. Because of the LEFT JOIN on itens_nota, a
            ' note with three items gives three rows, and a note with no cadfiscal or item row
            ' still appears.
            wqry = "SELECT notas_emitidas.NUMEROCONTROLE, notas_emitidas.CODIGONF, notas_emitidas.CPFCNPJ, notas_emitidas.DATAEMISSAO, notas_emitidas.DATACANCELAMENTO, " &
                    "notas_emitidas.STATUSNF, notas_emitidas.RAZAOSOCIAL, notas_emitidas.CPFCNPJDEST, notas_emitidas.INSCRMUNICIPAL, notas_emitidas.INSCREST, " &
                    "notas_emitidas.EMAIL, notas_emitidas.ENDERECO, notas_emitidas.NUMERO, notas_emitidas.COMPLEMENTO, " &
                    "notas_emitidas.BAIRRO, notas_emitidas.CIDADE, notas_emitidas.ESTADO, notas_emitidas.CEP, notas_emitidas.TELEFONE, notas_emitidas.DESCONTOINCONDICIONAL, " &
                    "notas_emitidas.OUTROSDESCONTOS, notas_emitidas.PISBASE, notas_emitidas.PISALIQUOTA, notas_emitidas.COFINSBASE, " &
                    "notas_emitidas.COFINSALIQUOTA, notas_emitidas.CSLLBASE, notas_emitidas.CSLLALIQUOTA, notas_emitidas.INSSBASE, notas_emitidas.INSSALIQUOTA, " &
                    "notas_emitidas.IRRFBASE, notas_emitidas.IRRFALIQUOTA, notas_emitidas.VALORLIQUIDOAPAGAR, notas_emitidas.VALORDOCUMENTO, " &
                    "notas_emitidas.VALORISSQN, notas_emitidas.VALORRETIDO, notas_emitidas.VALORRECOLHER, notas_emitidas.OBSERVACAOADICIONAL, " &
                    "notas_emitidas.INFORMACOESADICIONAIS, notas_emitidas.RPS, cadfiscal.CODIGO, cadfiscal.CPFCNPJ, cadfiscal.RAZAOSOCIAL, " &
                    "cadfiscal.ENDERECO, cadfiscal.NUMERO, cadfiscal.BAIRRO, cadfiscal.CEP, cadfiscal.CIDADE, cadfiscal.ESTADO, cadfiscal.TELEFONE, " &
                    "cadfiscal.INSCRICAOESTADUAL, cadfiscal.INSCRICAOMUNICIPAL, cadfiscal.REGIME, cadfiscal.DTABERTURA, itens_nota.IDENTRADA, itens_nota.NUMEROCONTROLE, " &
                    "itens_nota.ATIVIDADE, itens_nota.DESCRICAOSERVICO, itens_nota.ALIQUOTA, itens_nota.VALORSERVICO, itens_nota.ISSSERVICO, " &
                    "itens_nota.CIDADESERVICO, itens_nota.ISS_TOMADOR " &
                    "FROM notas_emitidas LEFT JOIN cadfiscal AS cadfiscal ON notas_emitidas.CPFCNPJ = cadfiscal.CPFCNPJ " &
                    "LEFT JOIN itens_nota ON notas_emitidas.NUMEROCONTROLE = itens_nota.NUMEROCONTROLE " &
                    "WHERE cast(notas_emitidas.DATAEMISSAO as date) >= '" & Format(dtDataInicial.Value, "yyyy-MM-dd") & "' and " &
                    " cast(notas_emitidas.DATAEMISSAO as date) <= '" & Format(dtDataFinal.Value, "yyyy-MM-dd") & "'"



            ' Only digits are kept, so "123.456-78" becomes 12345678, which is appended without
            ' quotes.
            If TxtCpfCnpj.Text <> "" Then
                Dim wcpfcnpj As String = ""
                For Each c As Char In TxtCpfCnpj.Text
                    If c >= "0"c AndAlso c <= "9"c Then wcpfcnpj = wcpfcnpj & c
                Next
                wqry = wqry + " and "
                wqry = wqry + " notas_emitidas.CPFCNPJ = " & wcpfcnpj & ""
            End If

            ' wtipo 0 adds statusnf >= 0, 1 keeps only statusnf = 1 and 2 keeps everything else.
            If wtipo = 0 Then
                wqry = wqry + " and "
                wqry = wqry + " notas_emitidas.statusnf >= 0"
            End If

            If wtipo = 1 Then
                wqry = wqry + " and "
                wqry = wqry + " notas_emitidas.statusnf = 1"
            End If

            If wtipo = 2 Then
                wqry = wqry + " and "
                wqry = wqry + " notas_emitidas.statusnf <> 1"
            End If

            ' Only the first character of the combo text is used as the status code, e.g. "2 -
            ' ..." gives statusnf = 2; it is ANDed with the wtipo condition, so Canceladas with
            ' status 2 returns no rows.
            If CmbStatus.Text <> "" Then
                wqry = wqry + " and "
                wqry = wqry + " notas_emitidas.statusnf = " & Mid(CmbStatus.Text, 1, 1) & ""
            End If

            If ChZeroISS.Checked = True Then
                wqry = wqry + " and "
                wqry = wqry + " notas_emitidas.valorissqn = 0"
            End If

            If CmbRegime.Text <> "" Then
                wqry = wqry + " and "
                ' Under SQL rules a comparison with NULL is not true, so once any regime is
                ' chosen, notes with no cadfiscal row drop out.
                If CmbRegime.Text = "OUTROS" Then
                    wqry = wqry + " cadfiscal.regime <> 'SIMPLES NACIONAL' AND cadfiscal.OPTANTESIMPLES <> 'S' AND cadfiscal.regime <> 'MEI'"
                Else
                    wqry = wqry + " cadfiscal.regime = '" & CmbRegime.Text & "' "
                End If
            End If

            ' These services are added to the global StiConfig on every click of the print button.
            Stimulsoft.Report.StiConfig.Services.Add(New Stimulsoft.Report.Dictionary.StiMySqlAdapterService)
            Stimulsoft.Report.StiConfig.Services.Add(New Stimulsoft.Report.Dictionary.StiMySqlDatabase())
            Dim report As New Stimulsoft.Report.StiReport()
            If RaDetalhado.Checked = True Then
                ' The template folder comes from CadSis.wk_caminho_rel.
                report.Load(CadSis.wk_caminho_rel & "\rel_notas_emitidas.mrt")
            Else
                report.Load(CadSis.wk_caminho_rel & "\rel_notas_emitidas_resumido.mrt")
            End If

            ' Databases saved in the template are removed, then the MySQL one is added with the
            ' connection from VerConexao and the SQL one with CadSis.rel_caminho.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiMySqlDatabase("fonte_dados", "fonte_dados", vp_conexao, False))
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados_sql", "fonte_dados_sql", CadSis.rel_caminho, False))

            report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

            ' The template must hold a component named DataBand1 whose DataSource is an
            ' StiSqlSource, or this cast and the assignment below throw.
            Dim band = DirectCast(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
            Dim sql As Stimulsoft.Report.Dictionary.StiSqlSource = band.DataSource

            ' The text shown in the report follows the same wtipo value used for the filter.
            If wtipo = 0 Then
                report.Dictionary.Variables("wtipo").Value = "Todas"
            End If
            If wtipo = 1 Then
                report.Dictionary.Variables("wtipo").Value = "Canceladas"
            End If
            If wtipo = 2 Then
                report.Dictionary.Variables("wtipo").Value = "Não Canceladas"
            End If

            ' CStr formats the dates with the current culture.
            report.Dictionary.Variables("InicialEmissao").Value = CStr(dtDataInicial.Value.Date)
            report.Dictionary.Variables("FinalEmissao").Value = CStr(dtDataFinal.Value.Date)

            ' Setting SqlCommand after Load replaces the query saved in the template; it has to
            ' happen before Compile.
            sql.SqlCommand = wqry

            report.Compile()

            report.Show()


        End If
    End Sub

    ''' <summary>
    ''' When SoNumeros returns 0, Handled is set and the keystroke never reaches the box.
    ''' </summary>
    Private Sub TxtCpfCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpfCnpj.KeyPress
        Dim cara As Short
        cara = Asc(e.KeyChar)

        cara = ValidaTextBox.SoNumeros(cara)

        If cara = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCadFiscal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCadFiscal.KeyUp
        ' Delete clears the selection without typing into the combo.
        If e.KeyCode = Keys.Delete Then
            CmbCadFiscal.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCpfCnpj_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.LostFocus
        Dim resposta As String = ""

        If TxtCpfCnpj.Text <> "" Then
            ' An empty reply is taken as found and selects the combo entry whose value equals the
            ' typed text; any other reply clears the box and puts focus back on it.
            resposta = objRelNotasEmitidas.BuscaCadastroFiscal(TxtCpfCnpj.Text)
            If resposta = "" Then
                CmbCadFiscal.SelectedValue = TxtCpfCnpj.Text
            Else
                MsgBox("CPF/CNPJ não encontrado!")
                TxtCpfCnpj.Text = ""
                TxtCpfCnpj.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCpfCnpj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCpfCnpj.TextChanged
        ' Clearing the text also drops the combo selection, so the two controls do not disagree.
        If TxtCpfCnpj.Text = "" Then
            CmbCadFiscal.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbCadFiscal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.SelectedIndexChanged
        Try
            ' Any exception from this assignment is ignored and the text box stays as it was; the
            ' assignment fires TxtCpfCnpj_TextChanged, which acts only when the text is empty.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FrmRelNotasEmitidas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' AlimentaCadastroFiscal runs before Limpar each time the form opens.
        objRelNotasEmitidas.AlimentaCadastroFiscal()
        objRelNotasEmitidas.Limpar()
    End Sub

    Private Sub CmbCadFiscal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCadFiscal.TextChanged
        Try
            ' Same copy as on selection change, but it also runs while the user types in the
            ' combo.
            TxtCpfCnpj.Text = CmbCadFiscal.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbRegime_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbRegime.KeyUp
        ' With the selection cleared, CmbRegime.Text is empty and the print handler adds no regime
        ' condition.
        If e.KeyCode = Keys.Delete Then
            CmbRegime.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbRegime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbRegime.SelectedIndexChanged

    End Sub
End Class
