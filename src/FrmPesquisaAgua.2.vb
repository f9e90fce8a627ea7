' Lets the user pick a water connection record from a grid. On load, AlimentaGrid queries every
' connection joined to its owner, street, city and state, binds the result and sets up the eight
' columns by position. A double-click copies the focused row's cadastro and nome into codContribA
' and nomeContribA and closes the form, so the choice is left in those public fields. Esc or Enter
' also close the form.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Public Class FrmPesquisaAgua

    Public codContribA As String
    Public nomeContribA As String
    Public WNOVO As String = ""
    Private Sub FrmPesquisaAgua_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaGrid(GridContribuinte, GridView1)
    End Sub

    ''' <summary>
    ''' Any failure in binding or column setup ends in the outer Try with no message, leaving the
    ''' grid unconfigured.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As GridControl, ByVal grid1 As GridView)
        Try
            Dim ds As New DataSet()
            ' The inner joins drop any connection whose contributor, city, state or street row is
            ' missing. documento takes cpf when it is not NULL, otherwise cnpj. Cidade joins city
            ' and state, e.g. 'Recife' and 'PE' give 'Recife/PE'.
            Dim sql As String = "SELECT agua.cadastro,c.nome,CASE WHEN c.cpf IS NOT NULL THEN c.cpf ELSE c.cnpj END AS documento,l.nome as logradouro,agua.numero,agua.bairro,agua.complemento,cd.CidNome+'/'+e.EstadoSigla AS Cidade FROM tb_cadlig_agua as agua INNER JOIN tb_contribuinte c on agua.contribuinte = c.codigo  INNER JOIN tb_cidades cd ON cd.CidadeID=agua.cidade INNER JOIN tb_estados e ON e.EstadoID=agua.uf inner join tb_logradouro as l on agua.cod_logradouro = l.codigo ORDER BY agua.cadastro"
            Dim comm As New SqlCommand(sql, conn)
            Try
                ' conn is opened only if closed, but the Finally closes it in every case, even if
                ' it was open before the call.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da As New SqlDataAdapter(comm)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch oleEx As OleDb.OleDbException
                Throw New Exception("Erro BD : " +
                                oleEx.Message)
            Catch ex As Exception
                ' After a query error the message is shown and ds has no table, so Tables(0) below
                ' raises and the outer Try skips all grid setup.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comm.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' Columns are addressed by index, so 0–7 must follow the SELECT list order; reordering
            ' the query means reindexing these.
            grid1.Columns(0).Caption = "Código"
            grid1.Columns(0).Width = 60
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False
            grid1.Columns(1).Caption = "Nome"
            grid1.Columns(1).Width = 120
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False
            grid1.Columns(2).Caption = "Documento"
            grid1.Columns(2).Width = 80
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False
            grid1.Columns(3).Caption = "Logradouro"
            grid1.Columns(3).Width = 120
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False
            grid1.Columns(4).Caption = "Número"
            grid1.Columns(4).Width = 40
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False
            grid1.Columns(5).Caption = "Bairro"
            grid1.Columns(5).Width = 90
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False
            grid1.Columns(6).Caption = "Complemento"
            grid1.Columns(6).Width = 80
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False
            grid1.Columns(7).Caption = "Cidade"
            grid1.Columns(7).Width = 80
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try


    End Sub

    Private Sub GridContribuinte_DoubleClick(sender As Object, e As EventArgs) Handles GridContribuinte.DoubleClick
        Try
            ' With no rows nothing is read and the form stays open. A NULL cell cannot convert to
            ' String and ends in the Catch.
            If GridView1.RowCount > 0 Then
                codContribA = GridView1.GetFocusedRowCellValue("cadastro")
                nomeContribA = GridView1.GetFocusedRowCellValue("nome")
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox("Erro ao selecionar Contribuinte!", vbCritical)
        End Try
    End Sub

    Private Sub GridContribuinte_KeyDown(sender As Object, e As KeyEventArgs) Handles GridContribuinte.KeyDown
        ' 27 is Esc and 13 is Enter; both close without writing codContribA or nomeContribA, which
        ' keep their earlier values. 40 (Down) moves focus to the grid.
        Select Case e.KeyCode
            Case 27
                Me.Close()
            Case 13
                Me.Close()
            Case 40
                GridContribuinte.Select()
            Case Else
        End Select
    End Sub

    Private Sub GridContribuinte_Click(sender As Object, e As EventArgs) Handles GridContribuinte.Click
    End Sub

End Class
