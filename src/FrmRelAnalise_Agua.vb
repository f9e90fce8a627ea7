' Previews the rel_analise_agua report over tb_analise_agua, filtered by year, month and sector.
' On load the sector combo is filled from tb_setor_agua and left with nothing selected. The print
' handler loads the template, replaces its connection, and rewrites the SQL of DataBand1's source,
' adding an AND clause for each filter that is filled in. Key handlers keep the year and month
' boxes to keys that ValidaTextBox.SoNumeros accepts, and Delete in the combo clears the sector
' filter.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports System.Data.SqlClient
Public Class FrmRelAnalise_Agua
    Private Sub FrmRelAnalise_Agua_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call AlimentaSetor()
        ' Setting -1 after binding leaves no sector chosen, which the print handler reads as no
        ' sector filter.
        CmbSetor.SelectedIndex = -1

    End Sub

    Sub AlimentaSetor()

        ' If the query fails, the exception is discarded and the combo stays unbound.
        Try

            Dim douAdp As SqlClient.SqlDataAdapter
            ' coluna12 is the displayed text, e.g. code 3 shows as "3 - description", while codigo
            ' stays the bound value used in the setor filter.
            douAdp = New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12   FROM tb_setor_agua order by codigo", conn)
            Dim douAdp_Dt As New DataSet
            douAdp.Fill(douAdp_Dt)
            CmbSetor.DataSource = douAdp_Dt.Tables(0).DefaultView
            CmbSetor.DisplayMember = "coluna12"
            CmbSetor.ValueMember = "codigo"
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Dim W_Report As StiReport

        W_Report = New StiReport
        W_Report.Load(wk_caminho_rel & "\rel_analise_agua.mrt")

        W_Report.Dictionary.Databases.Clear()
        W_Report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        W_Report.Dictionary.Variables("usuario").Value = (WkCodUsuario & "-" & WkUsuario)

        ' The template must contain a data band named DataBand1 whose source is an SQL source,
        ' because its command is replaced below.
        Dim DataBand1 As Stimulsoft.Report.Components.StiDataBand = CType(W_Report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim W_StiSqlSource As StiSqlSource = CType(DataBand1.DataSource, StiSqlSource)

        Dim WkSql As String = ""

        ' grupo joins the year and the zero-padded month into an integer, e.g. exercicio 2023 and
        ' mes 4 give 202304. data builds the first day of that month as 01/04/2023, and mes_nome
        ' maps the month number to its Portuguese name.
        WkSql = "SELECT *, CONVERT ( INT, CAST (exercicio AS VARCHAR(10)) + '' + CAST ( " & _
        "REPLACE(STR(mes, 2), SPACE(1), '0') AS VARCHAR (10))) AS grupo, " & _
        "'01' + '/' + CAST ( REPLACE(STR(mes, 2), SPACE(1), '0') AS VARCHAR (10)) + '/' + " & _
        "CAST (exercicio AS VARCHAR(10)) AS data, " & _
        "CASE mes " & _
        "WHEN 1 " & _
        "THEN 'Janeiro' " & _
        "WHEN 2 " & _
        "THEN 'Fevereiro' " & _
        "WHEN 3 " & _
        "THEN 'Março' " & _
        "WHEN 4 " & _
        "THEN 'Abril' " & _
        "WHEN 5 " & _
        "THEN 'Maio' " & _
        "WHEN 6 " & _
        "THEN 'Junho' " & _
        "WHEN 7 " & _
        "THEN 'Julho' " & _
        "WHEN 8 " & _
        "THEN 'Agosto' " & _
        "WHEN 9 " & _
        "THEN 'Setembro' " & _
        "WHEN 10 " & _
        "THEN 'Outubro' " & _
        "WHEN 11 " & _
        "THEN 'Novembro' " & _
        "WHEN 12 " & _
        "THEN 'Dezembro' " & _
        "END AS mes_nome " & _
        "FROM tb_analise_agua WHERE exercicio IS NOT NULL"

        If TxtExercicio.Text <> "" Then
            ' Val reads the leading number in the text and CInt rounds it, so only an integer is
            ' appended to the clause.
            WkSql = WkSql & " AND exercicio = " & CInt(Val(TxtExercicio.Text))
        End If

        If TxtMes.Text <> "" Then
            WkSql = WkSql & " AND mes = " & CInt(Val(TxtMes.Text))
        End If

        If CmbSetor.SelectedIndex <> -1 Then
            ' SelectedValue is the codigo of the chosen tb_setor_agua row.
            WkSql = WkSql & " AND setor = " & CmbSetor.SelectedValue
        End If

        ' The rebuilt command replaces the SQL stored in the template before compiling.
        W_StiSqlSource.SqlCommand = WkSql

        W_Report.Compile()
        W_Report.Show()

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a key it rejects, and marking the event handled keeps that
        ' character out of the box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_LostFocus(sender As Object, e As EventArgs) Handles TxtMes.LostFocus
        Try
            ' The text is converted to a number for each comparison, so 13 clears the box and
            ' shows the message. Empty or non-numeric text throws, and the empty Catch leaves the
            ' box unchanged.
            If (TxtMes.Text < 1) Or (TxtMes.Text > 12) Or (TxtMes.Text = 0) Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    Private Sub CmbSetor_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbSetor.KeyDown
        Select Case e.KeyCode
            ' Delete clears the selection, so the next print has no sector filter.
            Case Keys.Delete
                CmbSetor.SelectedIndex = -1
        End Select
    End Sub

End Class
