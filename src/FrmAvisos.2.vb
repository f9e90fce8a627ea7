''' <summary>
''' Shows every row of tb_lembrete in GridItens and opens a reminder's link in the default browser.
''' carregadados runs on Load and again on every Activated, so returning to the form rereads the
''' table. Each row gets three cells in the order reminder, priority, link, and the click handler
''' reads the link from cell 2. Links go through ObterEnderecoWeb, which returns a Uri only for http
''' or https.
''' </summary>
Public Class FrmAvisos

    ''' <summary>
    ''' These shared fonts are created once and reused by every cell. Bold marks reminders that have
    ''' a link.
    ''' </summary>
    Private Shared ReadOnly fonteNegrito As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
    Private Shared ReadOnly fonteNormal As New Font("Microsoft Sans Serif", 8, FontStyle.Regular)

Private Sub FrmAvisos_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
    carregadados()

End Sub


    Private Sub FrmAvisos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        carregadados()
    End Sub
    Public Sub carregadados()
        Dim objDataSet As New DataSet
        Dim daResponsavel As New SqlClient.SqlDataAdapter("Select * from tb_lembrete", conn)
        daResponsavel.Fill(objDataSet)

        Dim row As DataGridViewRow
        Dim rCell As DataGridViewCell
        Dim rCell2 As DataGridViewCell
        Dim rCell3 As DataGridViewCell
        ' Clearing first stops repeated activations from adding duplicate rows.
        GridItens.Rows.Clear()
        For Each rows As DataRow In objDataSet.Tables(0).Rows
            row = New DataGridViewRow
            rCell = New DataGridViewTextBoxCell
            rCell.Value = rows("lembrete").ToString
            ' ToString turns a DBNull link into an empty string, so a null link and an empty link
            ' both get the normal font.
            If rows("link").ToString <> "" Then
                rCell.Style.Font = fonteNegrito
            Else
                rCell.Style.Font = fonteNormal
            End If

            row.Cells.Add(rCell)
            rCell2 = New DataGridViewTextBoxCell
            rCell2.Value = rows("prioridade").ToString
            row.Cells.Add(rCell2)
            rCell3 = New DataGridViewTextBoxCell
            rCell3.Value = rows("link").ToString
            row.Cells.Add(rCell3)
            GridItens.Rows.Add(row)
            row = Nothing
        Next

    End Sub

    Private Sub FrmAvisos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Application.DoEvents()

    End Sub

    Private Sub FrmAvisos_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged

    End Sub


    Private Sub GridItens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellContentClick
        ' Only clicks in column 3 do anything. The link comes from the first selected row, not
        ' from e.RowIndex.
        If e.ColumnIndex = 3 Then
            'botão
            Application.DoEvents()
            Dim linha As Integer = GridItens.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                'lembrete, prioridade, link
                Dim url As String = CStr(GridItens.Rows(linha).Cells(2).Value)
                Dim endereco As Uri = ObterEnderecoWeb(url)
                ' A blank link, or one that isn't http or https, shows the message instead of
                ' starting a process.
                If url <> "" AndAlso endereco IsNot Nothing Then

                    System.Diagnostics.Process.Start(endereco.AbsoluteUri)
                Else
                    MsgBox("Não há informações no momento!")
                End If
            End If
        End If
    End Sub

    Private Shared Function ObterEnderecoWeb(ByVal valor As String) As Uri
        If String.IsNullOrEmpty(valor) Then Return Nothing
        Dim endereco As Uri = Nothing
        Dim texto As String = valor.Trim()
        If Not Uri.TryCreate(texto, UriKind.Absolute, endereco) Then
            If Not Uri.TryCreate("http://" & texto, UriKind.Absolute, endereco) Then Return Nothing
        End If
        If endereco.Scheme = Uri.UriSchemeHttp OrElse endereco.Scheme = Uri.UriSchemeHttps Then Return endereco
        Return Nothing
    End Function
End Class
