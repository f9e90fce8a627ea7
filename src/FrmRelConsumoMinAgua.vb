Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Components

''' <summary>
''' Prints the table of minimum water and sewage charges. Clicking Imprimir loads the report
''' template from the configured report folder and points it at the shared connection. It then
''' stamps the current user, rebuilds the band's SQL with an optional year filter and shows a
''' compiled preview. When the form loads, the year box gets focus.
''' </summary>
Public Class FrmRelConsumoMinAgua
    Private Sub txtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim report As StiReport
        report = New StiReport

        report.Load(CadSis.wk_caminho_rel & "\rel_cons_min_agua.mrt")
        ' Clearing the template's saved connections before adding one makes the report run against
        ' CadSis.rel_caminho, not whatever database the template was saved with.
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        Dim dataBand As StiDataBand = CType(report.GetComponentByName("DataBand1"), StiDataBand)
        Dim sqlSource As StiSqlSource = CType(dataBand.DataSource, StiSqlSource)

        Dim strsql As String = ""
        strsql = "SELECT tb_cadminimo_agua.quantidade, tb_cadminimo_agua.valor_agua_resid, tb_cadminimo_agua.valor_agua_comercial, " _
        & "tb_cadminimo_agua.valor_agua_industrial, tb_cadminimo_agua.valor_agua_outros, tb_cadminimo_agua.valor_esgoto_resid, " _
        & "tb_cadminimo_agua.valor_esgoto_industrial, tb_cadminimo_agua.valor_esgoto_comercial, tb_cadminimo_agua.valor_esgoto_outros, " _
        & "tb_cadminimo_agua.valor_hidrometro, tb_cadminimo_agua.valor_expediente, tb_cadminimo_agua.exercicio " _
        & "FROM tb_cadminimo_agua"
        ' An empty box lists every year. Val reads the leading digits, so "2023" filters exercicio
        ' = 2023, and text with no leading digits becomes 0.
        If Me.TxtExercicio.Text <> "" Then
            strsql = strsql & " WHERE tb_cadminimo_agua.exercicio = " & CInt(Val(Me.TxtExercicio.Text))
        End If
        ' The query replaces the SQL stored in the template and has to be set before Compile,
        ' which builds the report that Show previews.
        sqlSource.SqlCommand = strsql
        report.Compile()
        report.Show()
    End Sub

    Private Sub FrmRelConsumoMinAgua_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.TxtExercicio.Select()
    End Sub
End Class
