Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
''' <summary>
''' Lists one year's licences with a tick column, lets the user tick them, and turns the ticked rows
''' into a filter text. Marcar, VerificaMarcacao and MontarImpressao all read the DataSet bound to
''' FrmFiscalImpressaoAlvara.GridConsulta. They therefore need ALIMENTA_GRID to have bound that grid
''' first.
''' </summary>
Public Class dbFiscalImpressaoAlvara

#Region "Métodos"

    ''' <summary>
    ''' Resets the year to WkExercicio and unbinds the grid. Until the grid is loaded again, the
    ''' DataSource is Nothing, so the methods that read the ticks cannot run.
    ''' </summary>
    Public Sub Limpar()
        FrmFiscalImpressaoAlvara.TxtExercicio.Text = WkExercicio
        FrmFiscalImpressaoAlvara.GridConsulta.DataSource = Nothing
        FrmFiscalImpressaoAlvara.GridConsulta.Refresh()
        FrmFiscalImpressaoAlvara.GridView1.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Returns "S" when at least one row is ticked and "" when none are. The loop keeps going after
    ''' the first tick, but the result is the same.
    ''' </summary>
    Public Function VerificaMarcacao()
        Dim varMarcacao As String = ""
        Dim Ds As New DataSet
        Ds = FrmFiscalImpressaoAlvara.GridConsulta.DataSource
        For Each l As DataRow In Ds.Tables(0).Rows
            ' The query aliases the column as "selecao", and DataRow lookup by name falls back to
            ' a case-insensitive match, so "Selecao" finds it.
            If l("Selecao") = True Then
                varMarcacao = "S"
            End If
        Next
        Return varMarcacao
    End Function
#End Region
#Region "Grid ALvara"
    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As GridControl, ByVal consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, ByVal exercicio As Integer)
        Try
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()
            Dim SQL As String
            ' CONVERT(BIT,'0') gives every row a false flag, which the grid shows as a checkbox.
            ' Only the business ("definitivo") licences of the given year with no data_exclusao are listed,
            ' ordered by licence number: the register join would give an eventual one a wrong holder.
            SQL = "SELECT CONVERT (BIT,'0') AS selecao, dbo.tb_fiscal_alvara.id, dbo.tb_fiscal_alvara.exercicio, dbo.tb_fiscal_alvara.numero_alvara, dbo.tb_fiscal_alvara.cadastro, dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_fiscal_alvara.validade" & _
                  " FROM dbo.tb_fiscal_alvara INNER JOIN" & _
                  " dbo.tb_cadastro_fiscal ON dbo.tb_fiscal_alvara.cadastro = dbo.tb_cadastro_fiscal.cadastro " & _
                  "where tb_fiscal_alvara.data_exclusao is null and isnull(tb_fiscal_alvara.tipo, 0) = 0 and exercicio=@exercicio" & _
                  " order by numero_alvara"
            Dim dr As New SqlDataAdapter(SQL, conn)
            dr.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim da As New DataSet
            ' Fill opens the connection itself when it is closed and closes it again afterwards.
            dr.Fill(da)


            conn.Close()
            consultaGridControl.DataSource = da
            ConsultaGridControl.DataMember = da.Tables(0).ToString
            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsFilter.AllowFilterEditor = False
            ' i starts at -1 and is increased before each block, so the blocks configure columns 0
            ' to 6 in SELECT order. A field added to the SELECT needs a block at the same
            ' position.
            Dim i As Integer = -1
            i += 1
            ConsultaGridView.Columns(i).Visible = True
            ConsultaGridView.Columns(i).Caption = "S"
            ConsultaGridView.Columns(i).Width = 10
            ' Only the tick column is editable. Every other column is read-only, and no column can
            ' be moved, so the indexes stay fixed.
            ConsultaGridView.Columns(i).OptionsColumn.AllowEdit = True
            ConsultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "ID"
            consultaGridView.Columns(i).Width = 30
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Exercício"
            consultaGridView.Columns(i).Width = 50
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "N.º Alvará"
            consultaGridView.Columns(i).Width = 50
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Cadastro"
            consultaGridView.Columns(i).Width = 60
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Razão Social"
            consultaGridView.Columns(i).Width = 150
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

            i += 1
            consultaGridView.Columns(i).Visible = True
            consultaGridView.Columns(i).Caption = "Validade"
            consultaGridView.Columns(i).Width = 50
            consultaGridView.Columns(i).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(i).OptionsColumn.AllowMove = False

        Catch ex As Exception
            ' Any failure shows the same generic message, including a result with fewer columns
            ' than the blocks expect. Columns set before the error keep their settings.
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region

#Region "Montar SQL"
    ''' <summary>
    ''' Sets the flag of every row to the given value, so True ticks all licences and False clears
    ''' all ticks.
    ''' </summary>
    Public Sub Marcar(ByVal marcar As Boolean)
        Dim Ds As New DataSet
        Ds = FrmFiscalImpressaoAlvara.GridConsulta.DataSource
        For Each l As DataRow In Ds.Tables(0).Rows
            If marcar Then
                l("Selecao") = True
            Else
                l("Selecao") = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds an OR chain of id tests from the ticked rows. For example, if ids 12 and 40 are
    ''' ticked, it returns " tb_fiscal_alvara.id = 12 or tb_fiscal_alvara.id = 40". With no ticks it
    ''' returns "".
    ''' </summary>
    Public Function MontarImpressao()
        Dim varAlvara As String = ""
        Dim varSQL As String = ""
        Dim Ds As New DataSet
        Ds = FrmFiscalImpressaoAlvara.GridConsulta.DataSource
        For Each l As DataRow In Ds.Tables(0).Rows
            If l("Selecao") = True Then
                If varSQL = "" Then
                    ' varSQL only marks that the first ticked id has been written, so later ids
                    ' are prefixed with "or".
                    varSQL = "N"
                    varAlvara = " tb_fiscal_alvara.id = " & l("id")
                Else
                    varAlvara = varAlvara & " or tb_fiscal_alvara.id = " & l("id")
                End If
            End If
        Next
        Return varAlvara
    End Function
#End Region

End Class
