''' <summary>
''' Lists notifications or CDAs for an exercise year: the button checks that the year was typed,
''' chooses a type from the radio buttons, and has the shared query object fill the grid, which load
''' clears first.
''' </summary>
Public Class FrmConsultaNotifCert
    Protected objConsultaNotifCert As New dbConsultaNotifCert

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            TxtExercicio.Focus()
            Exit Sub
        End If

        Dim Tipo As String = ""

        ' Unless the notification option is checked, the query uses "CDA".
        If RaNotificacao.Checked Then
            Tipo = "NOTIFIC"
        Else
            Tipo = "CDA"
        End If

        objConsultaNotifCert.AlimentaGrid(GridConsulta, GridView1, Tipo, CInt(TxtExercicio.Text), ChInscrito.Checked)
    End Sub

    Private Sub FrmConsultaNotifCert_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.objConsultaNotifCert.Limpar()
    End Sub

    Private Sub RaNotificacao_CheckedChanged(sender As Object, e As EventArgs) Handles RaNotificacao.CheckedChanged
        ' The inscribed checkbox is disabled whenever CDA is selected, yet its value is still
        ' passed to the query.
        If RaCDA.Checked Then
            ChInscrito.Enabled = False
        Else
            ChInscrito.Enabled = True
        End If
    End Sub
End Class
