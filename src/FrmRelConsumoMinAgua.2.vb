''' <summary>
''' Prints the rows of tb_cadminimo_agua through a Stimulsoft report, with their quantities and
''' their water, sewer, meter and fee values. The list can be narrowed to one exercicio typed in
''' TxtExercicio. The key handler keeps that box to keys SoNumeros accepts, and the load handler
''' puts the caret there. The print button loads the template, points it at the program's
''' connection, writes the query into DataBand1 and shows the compiled report.
''' </summary>
Public Class FrmRelConsumoMinAgua
    Private Sub txtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' A zero from SoNumeros means the key is rejected, and marking the event handled keeps the
        ' character out of the box.
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click

        Dim report As New Stimulsoft.Report.StiReport
        ' The template is read from the folder in CadSis.wk_caminho_rel, and the lines below
        ' expect it to hold a usuario variable and a band named DataBand1.
        report.Load(CadSis.wk_caminho_rel & "\rel_cons_min_agua.mrt")

        ' The template's stored connections are removed and replaced by one named fonte_dados
        ' built from CadSis.rel_caminho, so the report reads from the connection this program is
        ' configured with.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        report.Dictionary.Variables.Item("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        Dim sourceBand1 As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")

        Dim sqlQuery1 As Stimulsoft.Report.Dictionary.StiSqlSource = sourceBand1.DataSource
        Dim sql As String = ""

        sql = "SELECT " _
            & "tb_cadminimo_agua.quantidade, " _
            & "tb_cadminimo_agua.valor_agua_resid, " _
            & "tb_cadminimo_agua.valor_agua_comercial, " _
            & "tb_cadminimo_agua.valor_agua_industrial, " _
            & "tb_cadminimo_agua.valor_agua_outros, " _
            & "tb_cadminimo_agua.valor_esgoto_resid, " _
            & "tb_cadminimo_agua.valor_esgoto_industrial, " _
            & "tb_cadminimo_agua.valor_esgoto_comercial, " _
            & "tb_cadminimo_agua.valor_esgoto_outros, " _
            & "tb_cadminimo_agua.valor_hidrometro, " _
            & "tb_cadminimo_agua.valor_expediente, " _
            & "tb_cadminimo_agua.exercicio " _
            & "FROM " _
            & "tb_cadminimo_agua"
        ' An empty box lists every row. If TryParse fails, exercicio keeps its default of 0, so
        ' the query then asks for exercicio = 0.
        If TxtExercicio.Text <> "" Then
            Dim exercicio As Integer
            Integer.TryParse(TxtExercicio.Text, exercicio)
            sql = sql & " WHERE tb_cadminimo_agua.exercicio = " & exercicio
        End If

        ' The band's data source gets this text in place of the query saved in the template.
        sqlQuery1.SqlCommand = sql

        report.Compile()
        report.Show()
    End Sub

    Private Sub FrmRelConsumoMinAgua_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TxtExercicio.Select()
    End Sub
End Class
