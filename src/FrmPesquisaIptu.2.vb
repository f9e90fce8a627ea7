' A lookup form that loads rows from tb_cadastro_iptu for one exercise into a grid and lets the
' user pick one. On load, AlimentaGrid runs a parameterised join with tb_contribuinte and
' tb_logradouro, filtered by exercise and ordered by the contributor's name. It binds the result
' and then sets the caption, width, visibility and read-only flag of each of the twenty columns by
' position. A double-click copies the focused row's cadastro and nome into public fields and
' closes the form, so the caller reads those fields once the form has closed.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class FrmPesquisaIptu
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These are filled only by a double-click on a non-empty grid. If the form closes any other
    ''' way, they keep whatever they held before.
    ''' </summary>
    Public codContribA, nomeContribA As String
    Public WNOVO As String = ""

    Private Sub FrmPesquisaIptu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The year filter comes from WkExercicio, so the grid shows only records of that exercise.
        AlimentaGrid(GridContribuinte, GridView1, WkExercicio)
    End Sub

    ''' <summary>
    ''' Grid columns are configured by index, from 0 to 19. These indexes follow the order of the
    ''' SELECT list, so a column added to, removed from or reordered in the query shifts every
    ''' caption below. The grid and view are parameters, so any GridControl/GridView pair can be
    ''' filled the same way.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As GridControl, ByVal grid1 As GridView, ByVal exercicio As Integer)

        Try
            Dim dsBusca As New DataSet
            'Buscar Contribuintes
            Dim Sql = "SELECT tb1.exercicio,tb1.cadastro,tb1.inscricao,tb1.registro_cartorio,tb1.contribuinte,tb2.nome," &
                "tb1.codigo_logradouro,tb3.nome,tb1.numero,tb1.bairro,tb1.quadra,tb1.lote_inscricao,tb1.lote_escritura," &
                "tb1.complemento,tb1.compromissario,tb1.terreno,tb1.edificacao,tb1.testada_imovel,tb1.codigo_setor,tb1.loteamento " &
                "FROM tb_cadastro_iptu as tb1,tb_contribuinte as tb2,tb_logradouro as tb3 where tb1.exercicio=@exercicio and " &
                "tb1.contribuinte = tb2.codigo and tb1.codigo_logradouro = tb3.codigo"
            Sql += " ORDER BY tb2.nome"
            Dim mCommand1 As New SqlCommand(Sql, conn)
            Try
                ' The shared connection is opened only if it is closed. The Finally block closes
                ' it anyway, so after this call it is closed even if the caller had left it open.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                mCommand1.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                Dim da As New SqlDataAdapter(mCommand1)
                dsBusca.EnforceConstraints = False
                ' Fill puts one table in the DataSet. The query returns two columns called nome,
                ' so ADO.NET renames the street name to nome1, and "nome" in the grid means the
                ' contributor's name from tb2.
                da.Fill(dsBusca)

            Catch ex As Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' After this message, execution still reaches the binding below with an empty
                ' DataSet. Tables(0) then throws, and the outer Catch ends the method quietly,
                ' leaving the grid unchanged.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                mCommand1.Dispose()
            End Try
            grid.DataSource = dsBusca
            ' DataTable.ToString returns the table's name, which ties the grid to the table that
            ' Fill created.
            grid.DataMember = dsBusca.Tables(0).ToString
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid.DataSource = dsBusca
            grid.DataMember = dsBusca.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True
            ' With auto width off, the fixed widths below are honoured and the grid scrolls
            ' horizontally instead of squeezing the columns. The total is over 1,900 pixels.
            grid1.OptionsView.ColumnAutoWidth = False
            ' Each column gets the same four settings: a caption, a width in pixels, Visible so it
            ' shows even if the view had hidden it, and AllowEdit off so the lookup is read-only.
            grid1.Columns.Item(0).Caption = "Ref."
            grid1.Columns.Item(0).Width = 40
            grid1.Columns.Item(0).Visible = True
            grid1.Columns.Item(0).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(1).Caption = "Cadastro"
            grid1.Columns.Item(1).Width = 80
            grid1.Columns.Item(1).Visible = True
            grid1.Columns.Item(1).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(2).Caption = "Inscrição"
            grid1.Columns.Item(2).Width = 70
            grid1.Columns.Item(2).Visible = True
            grid1.Columns.Item(2).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(3).Caption = "Reg. Cartório"
            grid1.Columns.Item(3).Width = 70
            grid1.Columns.Item(3).Visible = True
            grid1.Columns.Item(3).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(4).Caption = "Contrib."
            grid1.Columns.Item(4).Width = 50
            grid1.Columns.Item(4).Visible = True
            grid1.Columns.Item(4).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(5).Caption = "Nome"
            grid1.Columns.Item(5).Width = 200
            grid1.Columns.Item(5).Visible = True
            grid1.Columns.Item(5).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(6).Caption = "Logr."
            grid1.Columns.Item(6).Width = 40
            grid1.Columns.Item(6).Visible = True
            grid1.Columns.Item(6).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(7).Caption = "Endereço"
            grid1.Columns.Item(7).Width = 200
            grid1.Columns.Item(7).Visible = True
            grid1.Columns.Item(7).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(8).Caption = "Número"
            grid1.Columns.Item(8).Width = 50
            grid1.Columns.Item(8).Visible = True
            grid1.Columns.Item(8).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(9).Caption = "Bairro"
            grid1.Columns.Item(9).Width = 130
            grid1.Columns.Item(9).Visible = True
            grid1.Columns.Item(9).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(10).Caption = "Quadra"
            grid1.Columns.Item(10).Width = 50
            grid1.Columns.Item(10).Visible = True
            grid1.Columns.Item(10).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(11).Caption = "Lote Inscr."
            grid1.Columns.Item(11).Width = 50
            grid1.Columns.Item(11).Visible = True
            grid1.Columns.Item(11).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(12).Caption = "Lote Escrit."
            grid1.Columns.Item(12).Width = 50
            grid1.Columns.Item(12).Visible = True
            grid1.Columns.Item(12).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(13).Caption = "Complemento"
            grid1.Columns.Item(13).Width = 100
            grid1.Columns.Item(13).Visible = True
            grid1.Columns.Item(13).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(14).Caption = "Compromissario"
            grid1.Columns.Item(14).Width = 300
            grid1.Columns.Item(14).Visible = True
            grid1.Columns.Item(14).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(15).Caption = "M² Terreno"
            grid1.Columns.Item(15).Width = 100
            grid1.Columns.Item(15).Visible = True
            grid1.Columns.Item(15).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(16).Caption = "M² Edificação"
            grid1.Columns.Item(16).Width = 100
            grid1.Columns.Item(16).Visible = True
            grid1.Columns.Item(16).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(17).Caption = "Testada"
            grid1.Columns.Item(17).Width = 100
            grid1.Columns.Item(17).Visible = True
            grid1.Columns.Item(17).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(18).Caption = "Setor"
            grid1.Columns.Item(18).Width = 100
            grid1.Columns.Item(18).Visible = True
            grid1.Columns.Item(18).OptionsColumn.AllowEdit = False
            grid1.Columns.Item(19).Caption = "Loteamento"
            grid1.Columns.Item(19).Width = 100
            grid1.Columns.Item(19).Visible = True
            grid1.Columns.Item(19).OptionsColumn.AllowEdit = False

        Catch ex As Exception
            ' Any error while binding or setting up columns, such as the query returning fewer
            ' than twenty columns, ends the method without a message.
            Exit Sub
        End Try

    End Sub
    Private Sub GridContribuinte_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridContribuinte.DoubleClick
        Try
            ' This check keeps an empty grid, from a year with no records or a failed query, from
            ' setting the fields to empty values.
            If GridView1.RowCount > 0 Then
                ' GetFocusedRowCellValue returns an Object, which is converted implicitly to
                ' String. A database NULL in these columns would reach the Catch below.
                codContribA = GridView1.GetFocusedRowCellValue("cadastro")
                nomeContribA = GridView1.GetFocusedRowCellValue("nome")
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox("Erro ao selecionar Contribuinte!", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub GridContribuinte_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridContribuinte.KeyDown
        ' Escape and Enter both close the form without copying the focused row, so only a
        ' double-click fills codContribA and nomeContribA.
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.Enter
                Me.Close()
            Case Keys.Down
                ' Down gives input focus back to the grid control.
                GridContribuinte.Select()
        End Select
    End Sub
End Class
