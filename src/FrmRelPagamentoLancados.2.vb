' Collects a launch year and a start and end date, checks them, then opens a Stimulsoft report
' template and shows it. The date boxes accept only keys that pass ValidaTextBox.SoNumeros and
' insert slashes as the user types. They are checked by ValidaData when focus leaves, and the two
' date pickers copy their text into them. Button1_Click checks the inputs in order, points the
' report at rel_caminho, passes the form values and switches band visibility before compiling.
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report
Public Class FrmRelPagamentoLancados

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If TxtLancamento.Text = "" Then
            MsgBox("Exercício de Lançamento Obrigatório!")
            TxtLancamento.Focus()
            Exit Sub
        End If
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")

            Exit Sub
        End If
        ' The start date may not be later than CadSis.WkLiberado, otherwise the report is refused
        ' as an expired access key.
        If CDate(TxtDataIni.Text) > CadSis.WkLiberado Then
            MsgBox("Erro - Chave de acesso vencida!")
            Exit Sub
        End If

        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Exit Sub
        End If
        
        Dim report As New StiReport
        report.Load(wk_caminho_rel & "\rel_pagamento_lancados.mrt")
        ' Drops the connections saved in the template and registers a single "fonte_dados" SQL
        ' source built from rel_caminho, so the report reads from that connection.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New  _
            Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        report.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text
        report.Dictionary.Variables("wanovar").Value = TxtLancamento.Text
        ' The report item "tipo" is 1 when RaPagamento is checked and 2 otherwise.
        If RaPagamento.Checked = True Then
            report.Item("tipo") = 1
        Else
            report.Item("tipo") = 2
        End If

        Dim dt As Stimulsoft.Report.Components.StiDataBand
        dt = report.GetComponentByName("DataBand1")
        ' The data band's filter is turned off. When ChAgrupar is checked, the data band and the
        ' group header and footer bands are disabled, so none of them is rendered.
        dt.FilterOn = False
        If ChAgrupar.Checked = True Then dt.Enabled = False

        Dim g1 As Stimulsoft.Report.Components.StiGroupHeaderBand
        g1 = report.GetComponentByName("GroupHeaderBand3")
        If ChAgrupar.Checked = True Then g1.Enabled = False

        Dim g2 As Stimulsoft.Report.Components.StiGroupFooterBand
        g2 = report.GetComponentByName("GroupFooterBand1")
        If ChAgrupar.Checked = True Then g2.Enabled = False

        ' The dates and year are passed a second time through the report indexer, along with the
        ' dictionary variables set above, before Compile and Show.
        report("dataini") = TxtDataIni.Text
        report("datafin") = TxtDataFin.Text
        report("wano") = TxtLancamento.Text
        report.Compile()
        report.Show()

    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for a rejected key, and setting Handled then discards that key.
    ''' </summary>
    Private Sub TxtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtLancamento.KeyPress
        Dim Campo As Short
        Campo = Asc(e.KeyChar)
        Campo = ValidaTextBox.SoNumeros(Campo)
        If Campo = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtDataIni_TextChanged(sender As Object, e As EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim Campo As Short
        Campo = Asc(e.KeyChar)
        Campo = ValidaTextBox.SoNumeros(Campo)
        If Campo = 0 Then e.Handled = True
        ' At lengths 2 and 5, an accepted key other than backspace (8) first appends "/". Typing
        ' 0,1,0,1,2,0,2,4 therefore gives 01/01/2024. The caret is moved to the end so the typed
        ' digit lands after the slash.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And (Campo <> 8) And (Campo <> 0) Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(sender As Object, e As EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim Campo As Short
        Campo = Asc(e.KeyChar)
        Campo = ValidaTextBox.SoNumeros(Campo)
        If Campo = 0 Then e.Handled = True
        ' Applies the same slash mask as the start date box.
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And (Campo <> 8) And (Campo <> 0) Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    ''' <summary>
    ''' Copying the picker's text into the box makes a picked date reach Button1_Click the same way
    ''' a typed one does.
    ''' </summary>
    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
