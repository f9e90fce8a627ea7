' Lets the user pick a contributor from a grid. On load, and again after the new-record dialog
' closes, AlimentaGrid queries contributors that have no exclusion date, binds them and sets
' column captions by position. A double-click stores the focused row's codigo and nome in
' codContrib and nomeContrib and closes the form. Button1 sets WNOVO to "S" before showing
' FrmContribuinte.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Public Class FrmPesquisaContribuinte

    Public codContrib As String
    Public nomeContrib As String
    Public WNOVO As String = ""
    Private Sub FrmPesquisaContribuinte_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaGrid(GridContribuinte, GridView1)
    End Sub

    ''' <summary>
    ''' Errors after the query, such as indexing a missing table, end silently in the outer Try.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As GridControl, ByVal grid1 As GridView)
        Try
            Dim ds As New DataSet()
            ' Only rows with dt_exclusao NULL are listed. documento prefers cpf over cnpj; Cidade
            ' reads like 'Recife/PE'. The inner joins drop contributors without matching city or
            ' state rows.
            Dim sql As String = "SELECT c.codigo,c.nome,CASE WHEN c.cpf IS NOT NULL THEN c.cpf ELSE c.cnpj END AS documento,c.logradouro,c.numero,c.bairro,c.complemento,cd.CidNome+'/'+e.EstadoSigla AS Cidade FROM tb_contribuinte c INNER JOIN tb_cidades cd ON cd.CidadeID=c.cidade INNER JOIN tb_estados e ON e.EstadoID=c.uf where c.dt_exclusao is null ORDER BY c.codigo"
            Dim comm As New SqlCommand(sql, conn)
            Try
                ' The Finally closes conn whatever its state was on entry.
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
                ' When Fill fails, ds has no table, so Tables(0) below throws and the grid setup
                ' is skipped.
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

            ' Indexes follow the SELECT order: codigo, nome, documento, logradouro, numero,
            ' bairro, complemento, Cidade. Index 6 (complemento) gets no settings and keeps the
            ' grid's generated caption and width.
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
            grid1.Columns(7).Caption = "Cidade"
            grid1.Columns(7).Width = 80
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try


    End Sub

    Private Sub GridContribuinte_DoubleClick(sender As Object, e As EventArgs) Handles GridContribuinte.DoubleClick
        Try
            ' An empty grid leaves the fields unset and the form open. A NULL value cannot become
            ' a String and triggers the error message.
            If GridView1.RowCount > 0 Then
                codContrib = GridView1.GetFocusedRowCellValue("codigo")
                nomeContrib = GridView1.GetFocusedRowCellValue("nome")
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox("Erro ao selecionar Contribuinte!", vbCritical)
        End Try
    End Sub

    Private Sub GridContribuinte_KeyDown(sender As Object, e As KeyEventArgs) Handles GridContribuinte.KeyDown
        ' Esc (27) and Enter (13) close without setting codContrib or nomeContrib. Down arrow (40)
        ' focuses the grid.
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

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' ShowDialog blocks until FrmContribuinte closes. The grid is then requeried so it shows
        ' the table's current rows.
        WNOVO = "S"
        FrmContribuinte.ShowDialog()
        AlimentaGrid(GridContribuinte, GridView1)
    End Sub
End Class
