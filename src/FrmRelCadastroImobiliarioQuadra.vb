Imports System.Data.SqlClient
Imports Stimulsoft.Report

''' <summary>
''' Lets the user enter a fiscal year, loads that year's distinct blocks into CmbQuadra when
''' TxtExercicio loses focus, and on Button1 click builds and shows the report. The report is given
''' its own connection, the user tag, exercicio and quadra. The block list only refreshes after
''' leaving the year box, so the combo can still hold blocks from an earlier year.
''' </summary>
Public Class FrmRelCadastroImobiliarioQuadra

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        Dim report As StiReport = New StiReport
        report.Load(
            CadSis.wk_caminho_rel & "\rel_cadastro_imobiliario_quadra.mrt")

        ' Drops the template's stored connections so the report reads through "fonte_dados", built
        ' from CadSis.rel_caminho.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario

        report("exercicio") = TxtExercicio.Text

        ' Uses the combo's Text, so the value is whatever block row is currently shown.
        If CmbQuadra.Text <> "" Then

            report("quadra") = CmbQuadra.Text

        Else

            report("quadra") = ""

        End If

        report.Compile()
        report.Show()

    End Sub

    Private Sub CmbQuadra_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbQuadra.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the selection, so Text becomes empty and Button1_Click sends an empty
            ' quadra.
            CmbQuadra.SelectedIndex = -1
        End If
    End Sub
    Private Sub CmbQuadra_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbQuadra.SelectedIndexChanged

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' A zero from SoNumeros means the key is rejected, and Handled stops it from reaching the
        ' box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicio_LostFocus(sender As Object, e As EventArgs) Handles TxtExercicio.LostFocus
        If TxtExercicio.Text <> "" Then

            ' Any query or binding error is reported and empties the block list, so no block from
            ' another year remains.
            Try

                Dim MsAdpt_comboquadra As New SqlDataAdapter("select distinct quadra from tb_cadastro_iptu where exercicio= @exercicio order by quadra", CadSis.conn)
                MsAdpt_comboquadra.SelectCommand.Parameters.AddWithValue("@exercicio", TxtExercicio.Text)
                Dim dsquadra As New DataSet
                MsAdpt_comboquadra.Fill(dsquadra)
                CmbQuadra.DataSource = dsquadra.Tables(0).DefaultView
                ' Both members are "quadra", so the displayed text equals the bound value.
                CmbQuadra.DisplayMember = "quadra"
                CmbQuadra.ValueMember = "quadra"
            Catch ex As Exception
                CmbQuadra.DataSource = Nothing
                MsgBox("Erro ao carregar as quadras: " & ex.Message)
            End Try

        End If
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub
End Class
