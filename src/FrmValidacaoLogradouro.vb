''' <summary>
''' Shows the street grid through a shared dbValidacaoLogradouro instance and reloads it when the
''' form opens, after every save and whenever cbInconsistentes is toggled, each time passing that
''' checkbox's state as the filter.
''' </summary>
Public Class FrmValidacaoLogradouro
    Dim obj As New dbValidacaoLogradouro

    Private Sub FrmValidacaoLogradouro_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        obj.ALIMENTA_GRID(logradouroGridControl, logradouroGridView, cbInconsistentes.Checked)

    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click

        ' Commits the cell still being edited into the current row first, so SALVAR_GRID sees the
        ' value the user typed.
        logradouroGridView.PostEditor()
        logradouroGridView.UpdateCurrentRow()

        obj.SALVAR_GRID(logradouroGridView)
        obj.ALIMENTA_GRID(logradouroGridControl, logradouroGridView, cbInconsistentes.Checked)

        MsgBox("Logradouros atualizados com sucesso!", vbInformation)

    End Sub

    Private Sub cbInconsistentes_CheckedChanged(sender As Object, e As EventArgs) Handles cbInconsistentes.CheckedChanged

        obj.ALIMENTA_GRID(logradouroGridControl, logradouroGridView, cbInconsistentes.Checked)

    End Sub
End Class
