' Builds and shows a Stimulsoft report from the cadastro imobiliario template, filtered by an
' exercise typed in TxtExercicio and an optional quadra. When TxtExercicio loses focus, the
' distinct quadras for that exercise are queried and loaded into CmbQuadra. Button1 then passes
' both values to the report.
Imports System.Data.SqlClient
Public Class FrmRelCadastroImobiliarioQuadra
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If
        Dim report As New Stimulsoft.Report.StiReport
        report.Load(wk_caminho_rel + "\rel_cadastro_imobiliario_quadra.mrt")
        report.Dictionary.Databases.Clear()
        ' The report's stored data sources are replaced by one named "fonte_dados" built from
        ' rel_caminho, so the template's own connection is not used.
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
        report("exercicio") = TxtExercicio.Text
        ' With no quadra chosen, the report still receives the variable, set to an empty string.
        If CmbQuadra.Text <> "" Then report("quadra") = CmbQuadra.Text Else report("quadra") = ""
        report.Compile()
        report.Show()
    End Sub
   Private Sub CmbQuadra_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbQuadra.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Pressing Delete clears the selection, which lets the user drop the quadra filter.
            CmbQuadra.SelectedIndex = -1
        End If
    End Sub
    Private Sub CmbQuadra_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbQuadra.SelectedIndexChanged

    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros returning 0 means the key is rejected, so setting Handled keeps the character
        ' out of the box.
        KeyAscii = CShort(SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            ' Any query or binding failure is ignored, and CmbQuadra keeps its previous list.
            Try
                Dim tabela As New SqlDataAdapter("select distinct quadra from tb_cadastro_iptu where exercicio= @exercicio order by quadra", conn)
                tabela.SelectCommand.Parameters.AddWithValue("@exercicio", TxtExercicio.Text)
                Dim ds As New DataSet
                tabela.Fill(ds)
                CmbQuadra.DataSource = ds.Tables(0).DefaultView
                CmbQuadra.DisplayMember = "quadra"
                CmbQuadra.ValueMember = "quadra"
            Catch ex As Exception

            End Try


        End If

    End Sub

    Private Sub TxtExercicio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExercicio.TextChanged

    End Sub
End Class
