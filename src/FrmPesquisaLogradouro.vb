Imports DevExpress.XtraEditors
Imports System.Data.OleDb
Imports System.Data.SqlClient
''' <summary>
''' Lookup form whose caller reads the four public fields after it closes. A field is only assigned
''' on a double-click with a non-null cell, so otherwise it keeps any earlier value or stays
''' Nothing.
''' </summary>
Public Class FrmPesquisaLogradouro
    ''' <summary>
    ''' Receives the street's codigo column, not a taxpayer code.
    ''' </summary>
    Public codContrib As String
    Public wNomeLogr As String
    Public wBairroLogr As String
    Public wCepLogr As String

    ''' <summary>
    ''' Set to "S" just before the registration form opens and never reset in this class.
    ''' </summary>
    Public WNOVO As String = ""

    Private Sub FrmPesquisaLogradouro_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call AlimentaGrid(GridLogradouro, GridView1)
    End Sub

    ''' <summary>
    ''' Loads every street without a deletion date into the given grid, then captions and sizes the
    ''' columns by index, so the index order must match the SELECT list: codigo, nome, tipo, bairro,
    ''' cep.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim ds As New DataSet
            Dim fill As SqlClient.SqlDataAdapter
            Dim strsql As String = ""

            ' OUTER APPLY with TOP 1 ordered by b.codigo keeps one row per street even when it has
            ' several neighbourhoods. A street with none still appears, with null bairro and cep.
            strsql = "
            SELECT
                l.codigo,
                l.nome,
                l.tipo,
                lb.bairro,
                lb.cep
            FROM tb_logradouro l
            OUTER APPLY (
                SELECT TOP 1
                    b.bairro,
                    b.cep
                FROM tb_logradouro_bairro b
                WHERE b.codigo_logradouro = l.codigo
                ORDER BY b.codigo
            ) lb
            WHERE l.dt_exclusao IS NULL
            ORDER BY l.nome
        "

            Dim cmd = New SqlClient.SqlCommand(strsql, conn)
            Try
                ' Opens conn only when it is closed. The Finally closes it after every load,
                ' whatever its state was before.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                fill = New SqlClient.SqlDataAdapter(cmd)
                ' A fresh DataSet gets its table and columns from Fill; with constraints off, that
                ' load is not checked against keys or nullability.
                ds.EnforceConstraints = False
                fill.Fill(ds)
            Catch oExc As OleDbException
                Throw New Exception("Erro BD : " & oExc.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                'Fechando a conexão
                conn.Close()
                cmd.Dispose()
            End Try
            ' If Fill raised an error, ds has no tables, ds.Tables(0) throws, and the outer Catch
            ' ends the method before any column setup.
            grid.DataSource = ds
            ' Binds the grid to the table Fill created by using that table's name.
            grid.DataMember = ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False
            grid1.Columns(0).Caption = "Código"
            grid1.Columns(0).Width = 60
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False
            grid1.Columns(1).Caption = "Nome"
            grid1.Columns(1).Width = 400
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False
            grid1.Columns(2).Caption = "Tipo"
            grid1.Columns(2).Width = 30
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False
            grid1.Columns(3).Caption = "Bairro"
            grid1.Columns(3).Width = 100
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Cep"
            grid1.Columns(4).Width = 80
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridLogradouro_Click(sender As Object, e As EventArgs) Handles GridLogradouro.Click
    End Sub
    Private Sub GridLogradouro_DoubleClick(sender As Object, e As EventArgs) Handles GridLogradouro.DoubleClick
        Try
            ' RowCount counts only the rows left after filtering. With none, a double-click does
            ' nothing and the form stays open.
            If GridView1.RowCount > 0 Then
                If Not IsDBNull(GridView1.GetFocusedRowCellValue("codigo")) Then
                    ' CType turns the codigo value into text for the String field.
                    codContrib = CType(GridView1.GetFocusedRowCellValue("codigo"), String)
                End If
                If Not IsDBNull(GridView1.GetFocusedRowCellValue("nome")) Then
                    wNomeLogr = CType(GridView1.GetFocusedRowCellValue("nome"), String)
                End If
                If Not IsDBNull(GridView1.GetFocusedRowCellValue("bairro")) Then
                    wBairroLogr = CType(GridView1.GetFocusedRowCellValue("bairro"), String)
                End If
                If Not IsDBNull(GridView1.GetFocusedRowCellValue("cep")) Then
                    wCepLogr = CType(GridView1.GetFocusedRowCellValue("cep"), String)
                End If

                ' Closing hands control back to the caller, which then reads the fields set above.
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox("Erro ao selecionar Logradouro!", MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Escape and Enter close the form without setting any field.
    ''' </summary>
    Private Sub GridLogradouro_KeyDown(sender As Object, e As KeyEventArgs) Handles GridLogradouro.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.Enter
                Me.Close()
            Case Keys.Down
                GridLogradouro.Select()
        End Select
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        WNOVO = "S"
        ' ShowDialog blocks until the registration form closes, so the reload that follows also
        ' lists a street saved there.
        FrmLogradouro.ShowDialog()
        Call AlimentaGrid(GridLogradouro, GridView1)
    End Sub
End Class
