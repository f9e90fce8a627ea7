Imports System.Data.SqlClient
Imports System.Data.DataSet
Imports System.Data.OleDb

Public Class FrmAvisos

    ''' <summary>
    ''' Activated fires each time the window regains focus, so the list is fetched from tb_lembrete
    ''' again on every return as well as on first load.
    ''' </summary>
    Private Sub FrmAvisos_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        carregadados()
    End Sub
    Private Sub FrmAvisos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        carregadados()

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from all rows of tb_lembrete. Fill runs before Rows.Clear, so if the query
    ''' throws, the old rows stay on screen.
    ''' </summary>
    Public Sub carregadados()
        Dim _vs As New DataSet()
        Dim _ad As New SqlClient.SqlDataAdapter("Select * from tb_lembrete", conn)
        _ad.Fill(_vs)
        GridItens.Rows.Clear()
        For Each linha As DataRow In _vs.Tables(0).Rows
            Dim Linha_grid As New DataGridViewRow
            Dim camp0 As DataGridViewCell

            camp0 = New DataGridViewTextBoxCell()
            camp0.Value = linha("lembrete").ToString
            ' ToString turns DBNull into an empty string, so a null or empty link shows regular
            ' text. Any other value shows bold, even one that later fails the address check.
            If linha("link").ToString <> "" Then
                camp0.Style.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Else
                camp0.Style.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
            End If
            ' Cells are added in column order: reminder, priority, then the hidden link that the
            ' button handler reads back as Cells(2).
            Linha_grid.Cells.Add(camp0)

            Dim camp1 As DataGridViewCell = New DataGridViewTextBoxCell()
            camp1.Value = linha("prioridade").ToString
            Linha_grid.Cells.Add(camp1)

            Dim camp2 As DataGridViewCell = New DataGridViewTextBoxCell()
            camp2.Value = linha("link").ToString
            Linha_grid.Cells.Add(camp2)

            GridItens.Rows.Add(Linha_grid)
            Linha_grid = Nothing
            camp0 = Nothing
            camp1 = Nothing
            camp2 = Nothing
        Next

    End Sub
    Private Sub FrmAvisos_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Application.DoEvents()
    End Sub

    Private Sub FrmAvisos_LocationChanged(sender As System.Object, e As System.EventArgs) Handles Me.LocationChanged
    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellContentClick
        ' Index 3 is the "saiba mais..." button column, so clicks on the text cells are ignored.
        If e.ColumnIndex = 3 Then
            Application.DoEvents()
            ' The row comes from the selection, not e.RowIndex. With FullRowSelect and MultiSelect
            ' off, this is the single selected row, or -1 when none is selected.
            Dim rowsel As Integer = GridItens.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If rowsel > -1 Then
                Dim link_atual As String = GridItens.Rows(rowsel).Cells(2).Value
                If link_atual <> "" Then
                    Dim endereco As Uri = Nothing
                    ' Only absolute http or https addresses are opened. A bare host name without a
                    ' scheme fails TryCreate and shows the message instead.
                    If Uri.TryCreate(link_atual, UriKind.Absolute, endereco) AndAlso (endereco.Scheme = Uri.UriSchemeHttp OrElse endereco.Scheme = Uri.UriSchemeHttps) Then
                        System.Diagnostics.Process.Start(endereco.AbsoluteUri)
                    Else
                        MsgBox("Não há informações no momento!")
                    End If
                Else
                    MsgBox("Não há informações no momento!")
                End If
            End If
        End If


    End Sub
End Class
