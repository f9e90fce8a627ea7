' Builds and displays a Stimulsoft report of launches for a year and a date range typed on the
' form. Clicking Button1 checks the inputs in a fixed order. It then loads the report template,
' swaps its databases for a single SQL connection, and fills variables and parameters from the
' text boxes. When ChAgrupar is checked it also disables some bands, then compiles and shows the
' report. Key handlers filter keystrokes and insert slashes into the date boxes, the date pickers
' copy their text into those boxes, and leaving a date box passes it to ValidaData.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

Public Class FrmRelLancamentos


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        ' The year is checked first, and focus returns to its box so it can be typed at once.
        If TxtLancamento.Text = "" Then
            MsgBox("Exercício de Lançamento Obrigatório!")
            TxtLancamento.Focus()
            Exit Sub
        End If


        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            Exit Sub
        End If

        Dim DtGrid As Date
        DtGrid = CDate(TxtDataIni.Text)

        ' A start date later than WkLiberado blocks the report with the expired-key message.
        If DtGrid > WkLiberado Then
            MsgBox("Erro - Chave de acesso vencida!")
            Exit Sub
        End If

        ' Equal dates pass, because only an end date strictly before the start is rejected.
        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Exit Sub
        End If


        Dim rpt As StiReport = New StiReport
        rpt.Load(wk_caminho_rel & "\rel_lancados.mrt")

        ' Clearing first leaves the new "fonte_dados" connection as the only database in the
        ' dictionary.
        rpt.Dictionary.Databases.Clear()

        Dim db = New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False)
        rpt.Dictionary.Databases.Add(db)

        ' For example, code 7 and user "ADMIN" give "7-ADMIN".
        rpt.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario

        rpt.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        rpt.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text
        rpt.Dictionary.Variables("wanovar").Value = TxtLancamento.Text


        Dim wdataband As StiDataBand = CType(rpt.GetComponentByName("DataBand1"), StiDataBand)
        ' With FilterOn off, the band ignores any filter stored in the template.
        wdataband.FilterOn = False

        ' The three ChAgrupar checks disable DataBand1, GroupHeaderBand3 and GroupFooterBand1
        ' together. When it is unchecked, they keep the template's setting.
        If ChAgrupar.Checked = True Then
            wdataband.Enabled = False
        End If

        Dim wGrupoESTab As StiGroupHeaderBand = CType(rpt.GetComponentByName("GroupHeaderBand3"), StiGroupHeaderBand)
        If ChAgrupar.Checked = True Then
            wGrupoESTab.Enabled = False
        End If

        Dim wGruposFun As StiGroupFooterBand = CType(rpt.GetComponentByName("GroupFooterBand1"), StiGroupFooterBand)
        If ChAgrupar.Checked = True Then
            wGruposFun.Enabled = False
        End If

        ' The same values are also set through the report indexer under other names: dataini,
        ' datafin and wano.
        rpt("dataini") = TxtDataIni.Text
        rpt("datafin") = TxtDataFin.Text
        rpt("wano") = TxtLancamento.Text


        ' Compile runs after every setting is applied, and Show displays the result.
        rpt.Compile()


        rpt.Show()

    End Sub


    Private Sub TxtLancamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLancamento.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        ' A zero from SoNumeros marks the key as rejected, and Handled stops it from reaching the
        ' box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDataIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' Once 2 or 5 characters are present, a slash is appended, so "12" becomes "12/".
        ' Backspace (code 8) is exempt.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> 8 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            ' The caret is moved to the end so typing continues after the slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If

    End Sub

    Private Sub TxtDataFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' Same slash insertion as the start-date box.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> 8 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If

    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        ' On leaving the box, its control and text go to ValidaData.
        ValidaData(TxtDataIni, TxtDataIni.Text)

    End Sub

    Private Sub TxtDataFin_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    Private Sub dtDataInicial_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataInicial.ValueChanged
        ' The picker's displayed text overwrites whatever was typed in the box.
        TxtDataIni.Text = dtDataInicial.Text

    End Sub

    Private Sub dtDataFinal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub
End Class
