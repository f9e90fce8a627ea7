''' <summary>
''' On load, hands GridConsulta and GridView1 to the objHistoricoContribuinte helper to fill, using
''' the number in TxtCadastro.
''' </summary>
Public Class FrmIptuHistoricoContribuinte
    Protected objHistoricoContribuinte As New dbHistoricoContribuinte

    Private Sub FrmIptuHistoricoContribuinte_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' TxtCadastro must already hold numeric text when the form loads, because CDbl throws
        ' InvalidCastException on empty or non-numeric text.
        Call objHistoricoContribuinte.AlimentaGrid(GridConsulta, GridView1, CDbl(TxtCadastro.Text))
    End Sub
End Class
