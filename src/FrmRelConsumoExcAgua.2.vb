' Builds and shows a Stimulsoft report listing the minimum and maximum quantities and water and
' sewage values per category from tb_cadexcesso_agua. The print click loads the template, swaps in
' a connection from rel_caminho, sets the user variable and replaces the SQL of DataBand1's source
' before compiling. When filled, TxtExercicio narrows the query to one exercicio.
#Region "Imports"

Imports MySql.Data.MySqlClient

#End Region

Public Class FrmRelConsumoExcAgua

#Region "Buttons"

    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click

        '-------------------------------------------------------------------------------------------
        Dim Report As Stimulsoft.Report.StiReport = New Stimulsoft.Report.StiReport()

        Report.Load(wk_caminho_rel & "\rel_cons_exc_agua.mrt")

        ' Clearing first leaves only the connection added next, so the template's saved connection
        ' is never used.
        Report.Dictionary.Databases.Clear()

        Report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        ' For user code 5 named Ana this prints "5-Ana".
        Report.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario

        Dim band As Stimulsoft.Report.Components.StiDataBand = CType(Report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)

        Dim datasourceSql As Stimulsoft.Report.Dictionary.StiSqlSource = CType(band.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

        Dim SQL As String = ""

        SQL = "SELECT tb_cadexcesso_agua.exercicio," & _
              " tb_cadexcesso_agua.qtd_minima," & _
              " tb_cadexcesso_agua.qtd_maxima," & _
              " tb_cadexcesso_agua.valor_agua_resid," & _
              " tb_cadexcesso_agua.valor_agua_comercial," & _
              " tb_cadexcesso_agua.valor_agua_industrial," & _
              " tb_cadexcesso_agua.valor_agua_outros," & _
              " tb_cadexcesso_agua.valor_esgoto_resid," & _
              " tb_cadexcesso_agua.valor_esgoto_comercial," & _
              " tb_cadexcesso_agua.valor_esgoto_industrial," & _
              " tb_cadexcesso_agua.valor_esgoto_outros" & _
              " FROM tb_cadexcesso_agua"

        '-------------------------------------------------------------------------------------------

        If TxtExercicio.Text <> "" Then

            Dim exercicio As Integer
            ' Only a parsed Integer reaches the SQL text: "2023" gives WHERE exercicio = 2023,
            ' while "20a3" shows a message and no report opens.
            If Not Integer.TryParse(TxtExercicio.Text, exercicio) Then
                MsgBox("Exercício inválido.")
                Exit Sub
            End If

            SQL = SQL & " WHERE tb_cadexcesso_agua.exercicio = " & exercicio.ToString()

        End If

        ' This must be set before Compile, and with an empty box the query has no WHERE and lists
        ' every row.
        datasourceSql.SqlCommand = SQL
        '-------------------------------------------------------------------------------------------

        Report.Compile()
        Report.Show()

    End Sub

#End Region

#Region "Floats"

    Private Sub FrmRelConsumoExcAgua_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Focus starts in the year box so it can be typed at once.
        Me.TxtExercicio.Select()

    End Sub

#End Region

End Class
