''' <summary>
''' Builds and shows a debt summary report for a date range chosen by the user. Button1_Click first
''' checks the dates: they must be filled, the start must not pass the access expiry date, and the
''' end must not precede the start. In accounting mode the end also must not pass the
''' closed-movement date. It then clears this user's earlier rows, generates new ones, and gets back
''' a generation code. That code drives the optional payment and bank removals and is passed into
''' one of four report templates. The key handlers allow digits only and add slashes; leaving a box
''' runs CadSis.ValidaData.
''' </summary>
Public Class FrmRelResumoDivida
    ''' <summary>
    ''' The same instance handles deletion, generation and both filters, so all of them act on one
    ''' data object.
    ''' </summary>
    Protected objRelResumoDivida As New dbRelResumoDivida
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim wtipodata As String = ""
        Dim nR As String = ""

        ' Blank text is rejected first because the CDate calls below need a date string.
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then

            MsgBox("Data Inicial e Data Final Obrigatória!")

            Exit Sub

        End If

        ' The button stays disabled while the work runs, and every early exit below turns it back
        ' on.
        Button1.Enabled = False

        If CDate(TxtDataIni.Text) > CadSis.WkLiberado Then

            MsgBox("Erro - Chave de acesso vencida!")
            Button1.Enabled = True
            Exit Sub

        End If

        Dim wdatabase As String

        wdatabase = CDate(TxtDataIni.Text)

        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then

            MsgBox("Erro - Data Final menor que data Inicial!")
            Button1.Enabled = True
            Exit Sub

        End If

        ' Only in accounting mode, VerificaMovimento loads WkEncerrado. It is tested for Nothing
        ' before the comparison because the comparison needs a closing date.
        If RaContabil.Checked = True Then

            CadSis.VerificaMovimento()

            If IsNothing(CadSis.WkEncerrado) Then
                MsgBox("Favor Encerrar o Movimento!")
                Button1.Enabled = True
                Exit Sub
            End If

            If CDate(TxtDataFin.Text) > CadSis.WkEncerrado Then

                MsgBox("Data do Vencimento Inválida, movimento encerrado!")

                Button1.Enabled = True

                Exit Sub

            End If

        End If

        ' Refresh paints the loading image right away, before the synchronous database calls block
        ' the UI thread.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' Clears this user's rows from any earlier run so the new generation starts empty.
        objRelResumoDivida.DeletaDados(CadSis.WkCodUsuario)

        ' "P" filters by payment date and anything else by credit date. The same value picks the
        ' "tipo" caption further down.
        If RaPagamento.Checked = True Then

            wtipodata = "P"

        Else

            wtipodata = "C"

        End If

        nR = objRelResumoDivida.GerarRelatorio(wtipodata, CDate(TxtDataIni.Text), CDate(TxtDataFin.Text), ChDivida.Checked, ChExecucao.Checked)

        ' Both removals run after generation and are limited to the code returned in nR.
        If ChPagamento.Checked = False Then

            objRelResumoDivida.PagamentoFalse(CInt(nR))

        End If

        If ChBanco.Checked = False Then

            objRelResumoDivida.BancoFalse(CInt(nR))

        End If

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

        Button1.Enabled = True

        Dim wrel As New Stimulsoft.Report.StiReport

        ' Two flags select the template. For example, with RaContabil unchecked and ChSistema
        ' checked, rel_resumo_contabil_conf_sistema_divida.mrt is loaded.
        If RaContabil.Checked = True Then

            If ChSistema.Checked = False Then

                wrel.Load(CadSis.wk_caminho_rel & "\rel_resumo_contabil_divida.mrt")

            Else

                wrel.Load(CadSis.wk_caminho_rel & "\rel_resumo_contabil_divida_sistema.mrt")

            End If


        Else

            If ChSistema.Checked = False Then

                wrel.Load(CadSis.wk_caminho_rel & "\rel_resumo_contabil_conf_divida.mrt")

            Else

                wrel.Load(CadSis.wk_caminho_rel & "\rel_resumo_contabil_conf_sistema_divida.mrt")

            End If


        End If

        ' Replaces the template's stored connections with a single one named fonte_dados that
        ' points at CadSis.rel_caminho.
        wrel.Dictionary.Databases.Clear()

        wrel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

        wrel.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        wrel.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        wrel.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text

        If wtipodata = "P" Then

            wrel.Dictionary.Variables("tipo").Value = "pela data do pagamento"

        Else

            wrel.Dictionary.Variables("tipo").Value = "pela data do crédito"

        End If

        ' Passes the user code and the generation code from GerarRelatorio into the report.
        wrel("wuser") = CadSis.WkCodUsuario

        wrel("wcodigogeracao") = CInt(nR)

        wrel.Compile()
        wrel.Show()

    End Sub

    Private Sub FrmRelResumoDivida_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        lblbase.Text = "Classificação das fichas com base no exercicio de " & CadSis.WkExercicio
        lblbase.Refresh()

    End Sub

    Private Sub TxtDataIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim tecla As Short

        tecla = Asc(e.KeyChar)

        ' SoNumeros returns 0 for rejected keys, and those keys are swallowed. Backspace (8) is
        ' allowed through.
        tecla = ValidaTextBox.SoNumeros(tecla)

        If tecla = 0 Then
            e.Handled = True

        End If

        ' Example: after "15" the next digit first sets the text to "15/", then the key is
        ' inserted, giving "15/0". Backspace is excluded so that deleting does not add a slash
        ' again.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And tecla <> 8 And tecla <> 0 Then

            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1

        End If

    End Sub

    Private Sub TxtDataFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim tecla As Short

        tecla = Asc(e.KeyChar)

        tecla = ValidaTextBox.SoNumeros(tecla)

        If tecla = 0 Then
            e.Handled = True

        End If

        ' Same slash insertion as TxtDataIni, at lengths 2 and 5.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And tecla <> 8 And tecla <> 0 Then

            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1

        End If

    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

End Class
