''' <summary>
''' Lets a user pick a process from a lookup panel and see its details and cost grid. Button1 opens
''' the panel and fills GridView1 through the shared objProcessoConsulta. Double-clicking a row
''' copies the focused row into the text boxes and reloads the cost grid for that row's control
''' number. On load the cost grid is filled with control 0.
''' </summary>
Public Class FrmProcessoConsulta

    Protected objProcessoConsulta As New dbProcessoConsulta

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        PainelConsulta.Top = 1
        PainelConsulta.Left = 3
        PainelConsulta.Visible = True

        objProcessoConsulta.AlimentaGrid(GridConsulta, GridView1)

    End Sub

    Private Sub FrmProcessoConsulta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objProcessoConsulta.Limpar()
        objProcessoConsulta.AlimentaGridCustas(GridControl1, GridView2, 0)
    End Sub

    Public Sub Carregar()

        Try

            ' Val keeps only the leading number, so a year of "2019x" shows as 2019; any exception
            ' in this block ends in the message box.
            txtAnoProcesso.Text = Val(GridView1.GetFocusedRowCellValue("ano_processo").ToString)
            txtNProcesso.Text = GridView1.GetFocusedRowCellValue("n_processo").ToString
            txtDescContribuinte.Text = GridView1.GetFocusedRowCellValue("nome").ToString
            TxtControle.Text = Val(GridView1.GetFocusedRowCellValue("najuizamento").ToString)
            ' Shows the certificate as year\number, so year 2020 and number 15 give "2020\15".
            TxtCertidao.Text = Val(GridView1.GetFocusedRowCellValue("ano_certidao").ToString) & "\" & Val(GridView1.GetFocusedRowCellValue("n_certidao").ToString)

            objProcessoConsulta.AlimentaGridCustas(GridControl1, GridView2, TxtControle.Text)

        Catch ex As Exception

            MsgBox("Erro na Consulta, Informar Norlevo Software")

        End Try

    End Sub

    Private Sub GridConsulta_Click(sender As Object, e As EventArgs) Handles GridConsulta.Click

    End Sub

    Private Sub GridConsulta_DoubleClick(sender As Object, e As EventArgs) Handles GridConsulta.DoubleClick

        ' Loads only when the grid has rows; otherwise the panel stays open.
        If GridView1.RowCount > 0 Then
            Carregar()
            PainelConsulta.Visible = False
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtPercentual_TextChanged(sender As Object, e As EventArgs) Handles TxtPercentual.TextChanged
        TextBoxMoeda(TxtPercentual)
    End Sub

    Private Sub TxtValorFixo_TextChanged(sender As Object, e As EventArgs) Handles TxtValorFixo.TextChanged
        TextBoxMoeda(TxtValorFixo)
    End Sub
End Class
