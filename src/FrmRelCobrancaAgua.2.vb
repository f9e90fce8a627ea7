' Prints the minimum water consumption charge table as a Stimulsoft report, optionally narrowed to
' one exercicio typed in the form. The print button loads the report template, points it at the
' database connection, rewrites the SQL of the report's data band and shows the compiled result.
' The key and load handlers only govern input into the exercicio box.
Imports Stimulsoft.Report.Dictionary

Public Class FrmRelCobrancaAgua

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click

        Dim rel As New Stimulsoft.Report.StiReport
        rel.Load(wk_caminho_rel & "\rel_cons_min_agua.mrt")
        ' The template's own connections are dropped and a single one named fonte_dados is added
        ' from the connection string in rel_caminho.
        rel.Dictionary.Databases.Clear()
        rel.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        rel.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        Dim band As Stimulsoft.Report.Components.StiDataBand = rel.GetComponentByName("DataBand1")
        Dim sql As StiSqlSource = band.DataSource

        Dim txtSql As String = ""
        txtSql = "SELECT tb_cobranca_agua.exercicio,tb_cobranca_agua.codigo,tb_cobranca_agua.descricao,tb_cobranca_agua.valor_esgoto,tb_cobranca_agua.valor_agua,tb_cobranca_agua.valor_expediente,tb_cobranca_agua.consumo_minimo FROM tb_cobranca_agua"

        ' With the box empty, no WHERE is added and every exercicio is listed. Typing 12 appends "
        ' WHERE tb_cobranca_agua.exercicio = 12". If TryParse fails, exercicio stays 0 and the
        ' filter becomes exercicio = 0.
        If txtExercicio.Text <> "" Then
            Dim exercicio As Integer
            Integer.TryParse(txtExercicio.Text, exercicio)
            txtSql = txtSql & " WHERE tb_cobranca_agua.exercicio = " & exercicio.ToString()
        End If

        ' The band's SQL is replaced before Compile and Show, so the shown report reflects this
        ' query.
        sql.SqlCommand = txtSql

        rel.Compile()
        rel.Show()


    End Sub

    Private Sub txtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        ' A zero from SoNumeros marks the key as rejected, and setting Handled keeps that
        ' character out of the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmRelCobrancaAgua_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtExercicio.Select()

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub txtExercicio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtExercicio.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
