Public Class FrmConsultaNotifCert
    Protected objConsultaNotifCert As New dbConsultaNotifCert

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Only an empty or non-numeric year is rejected, and focus returns to the year box so it can be filled
        ' before retrying.
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            TxtExercicio.Focus()
            Exit Sub
        End If
        Dim exercicio As Integer
        If Not Integer.TryParse(TxtExercicio.Text, exercicio) Then
            MsgBox("Exercício inválido!")
            TxtExercicio.Focus()
            Exit Sub
        End If

        Dim tipo As String = ""
        ' RaNotificacao starts checked, so "NOTIFIC" is the default type and "CDA" is sent only
        ' after the other option is chosen.
        If RaNotificacao.Checked = True Then
            tipo = "NOTIFIC"
        Else
            tipo = "CDA"
        End If
        Call objConsultaNotifCert.AlimentaGrid(GridConsulta, GridView1, tipo, exercicio, ChInscrito.Checked)
    End Sub

    Private Sub FrmConsultaNotifCert_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Call objConsultaNotifCert.Limpar()
    End Sub

    ''' <summary>
    ''' Both radios share one group box, so switching either way fires this handler, which disables
    ''' the filter checkbox while CDA is selected.
    ''' </summary>
    Private Sub RaNotificacao_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RaNotificacao.CheckedChanged
        If RaCDA.Checked = True Then
            ChInscrito.Enabled = False
        Else
            ChInscrito.Enabled = True
        End If
    End Sub
End Class
