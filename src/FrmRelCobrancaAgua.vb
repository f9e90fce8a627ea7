Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Public Class FrmRelCobrancaAgua

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
       
        ' A new report is built on every click, so each print loads a fresh copy of the template
        ' and nothing carries over from an earlier run.
        Dim report = New StiReport

        report.Load(wk_caminho_rel & "\rel_cobranca_agua.mrt") 'carrega o relatório
        report.Dictionary.Databases.Clear() 'limpa o database
        ' Any connection saved in the template is dropped and replaced by one named fonte_dados,
        ' built from the connection string in rel_caminho.
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        'Passando a variável do Usuário logado para o Relatório
        report.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario

        ' The template must hold a band named DataBand1 whose source is an SQL source; if either
        ' is missing or of another type, these casts or the DataSource access throw.
        Dim databand As Stimulsoft.Report.Components.StiDataBand = DirectCast(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim sqlDataSource As Stimulsoft.Report.Dictionary.StiSqlSource = DirectCast(databand.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

        Dim SQLConsulta As String = ""
        
        SQLConsulta = "SELECT tb_cobranca_agua.exercicio,tb_cobranca_agua.codigo,tb_cobranca_agua.descricao,tb_cobranca_agua.valor_esgoto,tb_cobranca_agua.valor_agua,tb_cobranca_agua.valor_expediente,tb_cobranca_agua.consumo_minimo FROM tb_cobranca_agua"
        ' An empty year lists every charge code, and 2024 adds WHERE exercicio = 2024. Text that
        ' isn't a whole number adds WHERE 1 = 0, so the report opens empty instead of unfiltered.
        ' Only the parsed number, never the raw text, reaches the SQL.
        If txtExercicio.Text <> "" Then
            Dim exercicio As Long
            If Long.TryParse(txtExercicio.Text, exercicio) Then
                SQLConsulta = SQLConsulta & " WHERE tb_cobranca_agua.exercicio = " & exercicio.ToString()
            Else
                SQLConsulta = SQLConsulta & " WHERE 1 = 0"
            End If
        End If


        ' This replaces the query stored in the template and has to be set before the report is
        ' compiled and shown.
        sqlDataSource.SqlCommand = SQLConsulta

        'Apresentação do relatório
        report.Compile()
        report.Show()

    End Sub

    Private Sub txtExercicio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExercicio.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmRelCobrancaAgua_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtExercicio.Select()
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub txtExercicio_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtExercicio.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
