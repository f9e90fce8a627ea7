' Prints the property-registry report for one fiscal year, optionally narrowed to one
' neighbourhood. Leaving the year box fills the neighbourhood list from tb_cadastro_iptu for that
' year. The print button then passes the year and the chosen neighbourhood into the report
' template.
Imports System.Data.SqlClient
Imports Stimulsoft.Report

Public Class FrmRelCadastroImobiliarioBairro

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' The year is the one required input; the neighbourhood may be left blank.
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
        Else
            Dim report As StiReport = New StiReport()
            report.Load(wk_caminho_rel & "\rel_cadastro_imobiliario_bairro.mrt")
            ' The template's saved connections are dropped and replaced by a single "fonte_dados"
            ' source built from rel_caminho, so the report reads from whatever database that
            ' setting points to.
            report.Dictionary.Databases.Clear()
            report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
            report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
            report("exercicio") = TxtExercicio.Text
            ' When no neighbourhood is chosen, the report receives an empty "quadra".
            If CmbBairro.Text <> "" Then
                report("quadra") = CmbBairro.Text
            Else
                report("quadra") = ""
            End If
            ' Compile comes after every variable and parameter assignment and before Show.
            report.Compile()
            report.Show()
        End If
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' A return of 0 from ValidaTextBox.SoNumeros means the key is rejected, and marking the
        ' event handled keeps that character out of the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then
            Try
                Dim ds_Bairro As New DataSet
                ' The query is parameterised and returns a distinct, alphabetically ordered list;
                ' any failure is swallowed by the empty Catch, which leaves the combo with its
                ' previous contents.
                Dim da_Bairro As New SqlDataAdapter("select distinct bairro from tb_cadastro_iptu where exercicio= @exercicio order by bairro", conn)
                da_Bairro.SelectCommand.Parameters.AddWithValue("@exercicio", TxtExercicio.Text)
                da_Bairro.Fill(ds_Bairro)
                CmbBairro.DataSource = ds_Bairro.Tables(0).DefaultView
                CmbBairro.DisplayMember = "bairro"
                CmbBairro.ValueMember = "bairro"
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub TxtExercicio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub CmbBairro_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbBairro.KeyUp
        ' Pressing Delete clears the selection, so the user can go back to having no neighbourhood
        ' chosen.
        If e.KeyCode = Keys.Delete Then
            CmbBairro.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbBairro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbBairro.SelectedIndexChanged

    End Sub
End Class
