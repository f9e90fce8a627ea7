' Builds a summary report for a date range, with optional bank and plan filters, and shows it
' through a Stimulsoft template. Button1_Click does all the work in a fixed order: it checks the
' inputs, deletes the current user's earlier rows through objRelResumo, generates new rows, and
' chains the reversal pass on the returned generation code. It then applies the grouping options
' and loads, binds and shows the report. The Load handler prepares objRelResumo for the exercise
' year before any click. The key and focus handlers mask and validate the two date boxes, and the
' date pickers write into the same boxes.
Imports MySql.Data.MySqlClient
Public Class FrmRelResumo
    ''' <summary>
    ''' Shared by Load and Button1_Click, so the data prepared at load time is what report
    ''' generation works against.
    ''' </summary>
    Protected objRelResumo As New dbRelResumo
    Dim wabertura As String = ""


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim DataInicial, DataFinal, wdata, wdata_tipo, wbanco, plano_cota_sel As String
        DataInicial = ""
        wdata = ""
        wbanco = ""
        plano_cota_sel = ""
        wdata_tipo = ""

        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            Exit Sub
        End If

        ' Disabled to block a second click while generating; every early exit below turns it back
        ' on.
        Button1.Enabled = False

        Dim vencimento As Date
        ' The string is converted to Date with the current culture. A start date later than
        ' CadSis.WkLiberado stops the run.
        vencimento = CStr(TxtDataIni.Text)
        If vencimento > CadSis.WkLiberado Then
            MsgBox("Erro - Chave de acesso vencida!")
            Button1.Enabled = True
            Exit Sub
        End If

        DataInicial = CStr(CDate(TxtDataIni.Text))

        ' Only a strictly earlier end date is rejected, so a one-day range is allowed.
        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Button1.Enabled = True
            Exit Sub
        End If

        ' A bank filter is allowed only when grouping by bank is checked.
        If CmbBanco.Text <> "" And ChBanco.Checked = False Then
            MsgBox("Favor marcar a opção Agrupar por Banco/Recebimento")
            Button1.Enabled = True
            Exit Sub
        End If
        If CmbBanco.Text <> "" Then
            wbanco = CmbBanco.SelectedValue
        Else
            wbanco = ""
        End If
        If CmbPlano.Text <> "" Then
            plano_cota_sel = CmbPlano.SelectedValue
        End If

        ' Accounting mode needs a closed period. VerificaMovimento refreshes WkEncerrado before it
        ' is read. With a closing date of 31/01, an end date of 01/02 is rejected.
        If RaContabil.Checked = True Then
            CadSis.VerificaMovimento()
            If IsNothing(CadSis.WkEncerrado) = True Then
                MsgBox("Favor Encerrar o Movimento!")
                Button1.Enabled = True
                Exit Sub
            End If
            If CDate(TxtDataFin.Text) > CadSis.WkEncerrado Then
                MsgBox("Data Final Inválida, movimento não encerrado!")
                Button1.Enabled = True
                Exit Sub
            End If
        End If
        ' Refresh forces a repaint, because generation runs on the UI thread and would otherwise
        ' hide the indicator.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        Dim cod_geracao As String = "0"
        ' Clears this user's earlier rows, so the report reads only this run.
        objRelResumo.DeletaDados(CadSis.WkCodUsuario)
        ' "P" selects payment date and "C" credit date. The same value later picks the report's
        ' "tipo" caption.
        If RaPagamento.Checked = True Then
            wdata = "P"
        Else
            wdata = "C"
        End If

        ' The generation code comes back as a string. The reversal pass receives it and returns
        ' the code that every later call and the report use.
        cod_geracao = objRelResumo.GerarRelatorio(wdata, CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), wbanco, plano_cota_sel, "")
        cod_geracao = objRelResumo.GerarRelatorioEstorno(CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), CInt(cod_geracao))

        ' Unchecked options post-process the rows stored under this generation code.
        If ChPagamento.Checked = False Then
            objRelResumo.PagamentoFalse(CInt(cod_geracao))
        End If
        If ChBanco.Checked = False Then
            objRelResumo.BancoFalse(CInt(cod_geracao))
        End If

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        Button1.Enabled = True

        ' Accounting mode always uses rel_resumo_contabil. Otherwise ChSistema chooses between the
        ' two conference templates.
        Dim wrel As New Stimulsoft.Report.StiReport
        If RaContabil.Checked = True Then
            wrel.Load(CadSis.wk_caminho_rel & "\rel_resumo_contabil.mrt")
        Else
            If ChSistema.Checked = False Then
                wrel.Load(CadSis.wk_caminho_rel & "\rel_resumo_contabil_conf.mrt")
            Else
                wrel.Load(CadSis.wk_caminho_rel & "\rel_resumo_contabil_conf_sistema.mrt")
            End If

        End If
        ' Replaces the template's connection with the runtime one. The name "fonte_dados" must
        ' match the name the template's data sources use.
        wrel.Dictionary.Databases.Clear()
        wrel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        wrel.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        wrel.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        wrel.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text

        If wdata = "P" Then
            wrel.Dictionary.Variables("tipo").Value = "pela data do pagamento"
        Else
            wrel.Dictionary.Variables("tipo").Value = "pela data do crédito"
        End If
        ' wuser and wcodigogeracao restrict the report to the rows of this user's run.
        wrel("wuser") = CadSis.WkCodUsuario
        wrel("wcodigogeracao") = CInt(cod_geracao)

        wrel.Compile()
        wrel.Show()
        ' Export is offered only for credit date, accounting mode and a start and end text that
        ' are exactly equal.
        If RaCredito.Checked = True And RaContabil.Checked = True And TxtDataIni.Text = TxtDataFin.Text Then
            If MsgBox("Deseja exportar resumo contabil para contabilidade?", vbYesNo) = vbYes Then
                FrmResumoExportacao.TxtDataCredito.Text = TxtDataIni.Text
                FrmResumoExportacao.ShowDialog()
            End If

        End If
    End Sub


    Private Sub FrmRelResumo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objRelResumo.AlimentaBanco()
        objRelResumo.AlimentaPlanos(CadSis.WkExercicio)
        objRelResumo.Limpar()

        lblbase.Text = "Classificação das fichas com base no exercicio de " & CadSis.WkExercicio
        lblbase.Refresh()
    End Sub

    ''' <summary>
    ''' Delete clears the selection, so the bank filter can be dropped.
    ''' </summary>
    Private Sub CmbBanco_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbBanco.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbBanco.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbBanco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbBanco.SelectedIndexChanged

    End Sub

    Private Sub CmbPlano_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbPlano.SelectedIndexChanged

    End Sub


    Private Sub CmbPlano_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbPlano.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbPlano.SelectedIndex = -1
        End If
    End Sub
    ''' <summary>
    ''' Copies the picker's text into the box that the report actually reads.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for rejected keys, and those are swallowed. Key 8 is backspace. At
    ''' lengths 2 and 5 a slash is appended before the typed digit is inserted: after "12", typing 0
    ''' gives "12/0".
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim wkey As Short
        wkey = Asc(e.KeyChar)
        wkey = ValidaTextBox.SoNumeros(wkey)

        If wkey = 0 Then
            e.Handled = True
        End If

        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And wkey <> 8 And wkey <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' A SelectionStart past the end puts the caret at the end of the text, after the new
            ' slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Same masking as TxtDataIni_KeyPress, applied to the end date.
    ''' </summary>
    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim wkey As Short
        wkey = Asc(e.KeyChar)
        wkey = ValidaTextBox.SoNumeros(wkey)

        If wkey = 0 Then
            e.Handled = True
        End If

        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And wkey <> 8 And wkey <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Validates the typed start date on leaving the box, before Button1_Click converts it with
    ''' CDate.
    ''' </summary>
    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        Call CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        Call CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    Private Sub FrmRelResumo_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

    End Sub
End Class
