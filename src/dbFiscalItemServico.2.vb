' Stores, deletes and lists service items in web_tb_Servico, keyed by group, subitem and
' exercicio, and fills controls on FrmFiscalItemServico and a DevExpress grid. Every database call
' goes through the shared connection CadSis.conn. Each one opens it only if it is closed and
' closes it when done, so callers cannot count on it staying open between calls. Gravar checks for
' a conflicting municipal law code first, then uses a count on the full key to choose between
' insert and update. String results signal outcomes: an empty string means no error, and "Erro"
' means failure.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils

Public Class dbFiscalItemServico
    ''' <summary>
    ''' Returns "" in three cases: after saving, after rejecting a duplicate law code and when the
    ''' user declines to overwrite. Only an exception yields "Erro", so the return value cannot tell
    ''' a saved item from a rejected one.
    ''' </summary>
    Public Function Gravar(ByVal grupo As Integer, ByVal subitemlista As Integer, ByVal descitemlista As String, ByVal aliquota As Decimal, ByVal exercicio As Integer, ByVal issretido As Boolean, ByVal lei_municipal As String)
        Try

            Dim cmd As New SqlCommand("", CadSis.conn)
            Dim codSql As String

            ' Counts rows in the same exercicio that already use this law code, leaving out the
            ' row being saved. For example, saving group 7 subitem 2 with code "A" counts rows
            ' with code "A" whose group is not 7 or whose subitem is not 2. Re-saving an item
            ' under its own code therefore passes.
            codSql = "Select count(*) from web_tb_Servico where exercicio=@exercicio and lei_municipal=@lei_municipal AND (grupo <> @grupo or subitemlista<>@subitemlista)"

            cmd.CommandText = codSql

            cmd.Parameters.Add("@lei_municipal", SqlDbType.VarChar).Value = lei_municipal
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@grupo", SqlDbType.Int).Value = grupo
            cmd.Parameters.Add("@subitemlista", SqlDbType.Int).Value = subitemlista

            cmd.Connection = CadSis.conn

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            ' ExecuteScalar returns an Object, which is compared here as a number. Any count above
            ' zero stops the save before anything is written.
            If cmd.ExecuteScalar() > 0 Then
                MsgBox("Erro - Cód. Lei Municipal já cadastrado!")
                CadSis.conn.Close()
                Return ""
            End If
            CadSis.conn.Close()

            ' Clears the parameters so that the next statement, reusing this command, carries only
            ' its own parameters.
            cmd.Parameters.Clear()

            codSql = "Select count(*) from web_tb_Servico where grupo =@grupo and subitemlista=@subitemlista and exercicio=@exercicio"

            cmd.CommandText = codSql

            cmd.Parameters.Add("@grupo", SqlDbType.Int).Value = grupo
            cmd.Parameters.Add("@subitemlista", SqlDbType.Int).Value = subitemlista
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            cmd.Connection = CadSis.conn


            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            Dim existe As Integer

            existe = cmd.ExecuteScalar()

            CadSis.conn.Close()
            cmd.Parameters.Clear()

            ' The existence count decides the path. With no matching row the item is inserted.
            ' With a matching row the user must confirm, and "No" ends the method without writing.
            If existe > 0 Then
                If MsgBox("Item já cadastrado, deseja alterar o item?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Return ""
                End If
            End If

            If existe = 0 Then
                cmd.CommandText = "INSERT INTO web_tb_Servico(Grupo,SubItemLista,DescItemLista,Aliquota,Exercicio,ISSRetido,lei_municipal)" & _
                                            " VALUES (@Grupo,@SubItemLista,@DescItemLista,@Aliquota,@Exercicio,@ISSRetido,@lei_municipal)"
            Else
                ' The update never changes the key columns grupo, subitemlista and exercicio. It
                ' rewrites only the description, rate, retained flag and law code of the matching
                ' row.
                cmd.CommandText = "UPDATE web_tb_Servico SET DescItemLista=@DescItemLista,Aliquota=@Aliquota,ISSRetido=@ISSRetido,lei_municipal=@lei_municipal" & _
                                  " where grupo =@grupo and subitemlista=@subitemlista and exercicio=@exercicio"
            End If

            ' One parameter set serves both the INSERT and the UPDATE text, so each parameter is
            ' added whichever branch was taken.
            cmd.Parameters.Add("@Grupo", SqlDbType.Int).Value = grupo
            cmd.Parameters.Add("@SubItemLista", SqlDbType.Int).Value = subitemlista
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@DescItemLista", SqlDbType.VarChar).Value = descitemlista
            cmd.Parameters.Add("@aliquota", SqlDbType.Decimal).Value = aliquota

            ' Converts the Boolean to the bit value 1 or 0 stored in ISSRetido.
            If issretido = True Then
                cmd.Parameters.Add("@ISSRetido", SqlDbType.Bit).Value = 1
            Else
                cmd.Parameters.Add("@ISSRetido", SqlDbType.Bit).Value = 0
            End If
            ' The law code is declared here with a size of 15 characters. The two earlier checks
            ' passed it with no size.
            cmd.Parameters.Add("@lei_municipal", SqlDbType.VarChar, 15).Value = lei_municipal

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            cmd.ExecuteNonQuery()

            CadSis.conn.Close()

            Return ""

        Catch ex As Exception
            ' Closes the shared connection on any failure so that the next call does not find it
            ' left open.
            CadSis.conn.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Removes the single item that matches the full key. Exceptions are not caught here, so they
    ''' reach the caller.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal grupo As Integer, ByVal subitemlista As Integer, ByVal exercicio As Integer)
        Dim cmd As New SqlCommand("", CadSis.conn)
        Dim codSql As String


        codSql = "delete from  web_tb_Servico where grupo =@grupo and subitemlista=@subitemlista and exercicio=@exercicio"

        cmd.CommandText = codSql

        cmd.Parameters.Add("@Grupo", SqlDbType.Int).Value = grupo
        cmd.Parameters.Add("@SubItemLista", SqlDbType.Int).Value = subitemlista
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Connection = CadSis.conn


        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If

        cmd.ExecuteNonQuery()

        CadSis.conn.Close()
    End Sub
    ''' <summary>
    ''' Resets the form's input controls for a new entry. The rate box is set to a zero written with
    ''' a comma decimal separator.
    ''' </summary>
    Public Sub Limpar()
        FrmFiscalItemServico.TxtGrupo.Text = ""
        FrmFiscalItemServico.CmbGrupoDescricao.SelectedValue = -1
        FrmFiscalItemServico.TxtSubItemLista.Text = ""
        FrmFiscalItemServico.TxtLeiMunicipal.Text = ""
        FrmFiscalItemServico.TxtDescItemLista.Text = ""
        FrmFiscalItemServico.TxtAliquota.Text = "0,00"
        FrmFiscalItemServico.ChIssRetido.Checked = False

    End Sub
    ''' <summary>
    ''' Binds the group combo to web_tb_GrupoServico. Each entry shows "grupo - description", with
    ''' the description cast to at most 100 characters, and the grupo number is the selected value.
    ''' The adapter manages the connection during Fill, and errors are shown in a message box.
    ''' </summary>
    Public Sub AlimentaGrupo()
        Dim DsCmbGrupo As DataSet
        Dim AdpCmbGrupo As SqlDataAdapter
        Dim TblCmbGrupo As DataTable

        Try
            AdpCmbGrupo = New SqlDataAdapter("select grupo,(cast(grupo as varchar) + ' - ' +  cast(descricaogrupo as varchar(100))) as descri from web_tb_GrupoServico order by grupo", CadSis.conn)
            DsCmbGrupo = New DataSet
            AdpCmbGrupo.Fill(DsCmbGrupo)

            FrmFiscalItemServico.CmbGrupoDescricao.DataSource = DsCmbGrupo.Tables(0).DefaultView
            FrmFiscalItemServico.CmbGrupoDescricao.DisplayMember = "descri"
            FrmFiscalItemServico.CmbGrupoDescricao.ValueMember = "grupo"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns "Erro" when no group with this number exists and "" otherwise. The number is sent as
    ''' a Float parameter.
    ''' </summary>
    Public Function BuscaGrupo(ByVal grupo As Double)
        Dim cmdGrupo As New SqlCommand("", CadSis.conn)

        cmdGrupo.CommandText = "Select count(*) from web_tb_GrupoServico where grupo = @grupo"
        cmdGrupo.Parameters.Add("@grupo", SqlDbType.Float).Value = grupo
        cmdGrupo.Connection = CadSis.conn


        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim existe As Integer = 0

        existe = cmdGrupo.ExecuteScalar()
        CadSis.conn.Close()
        If existe = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Loads the items for the current exercicio CadSis.WkExercicio into the grid. An empty grupo
    ''' loads every group. Any other text must be numeric, because a failed CInt is swallowed by the
    ''' outer empty Catch and leaves the grid unchanged.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As GridControl, ByVal grid1 As GridView, ByVal grupo As String)
        Dim dsfrm As DataSet
        Dim codSql As String


        Dim CmdFrm As SqlCommand
        Dim adpFrm As SqlDataAdapter
        Dim tblFrm As DataTable
        Dim tblWhere As String

        Try

            dsfrm = New DataSet


            codSql = "SELECT dbo.web_tb_Servico.Exercicio, dbo.web_tb_Servico.Grupo, dbo.web_tb_GrupoServico.DescricaoGrupo, dbo.web_tb_Servico.SubItemLista," & _
                        "dbo.web_tb_Servico.lei_municipal, dbo.web_tb_Servico.DescItemLista, dbo.web_tb_Servico.Aliquota, dbo.web_tb_Servico.ISSRetido " & _
                        "FROM dbo.web_tb_Servico INNER JOIN dbo.web_tb_GrupoServico ON dbo.web_tb_Servico.Grupo = dbo.web_tb_GrupoServico.Grupo " & _
                        "where dbo.web_tb_Servico.Exercicio = @exercicio"

            If grupo <> "" Then
                codSql = codSql & " and dbo.web_tb_Servico.Grupo = @grupo"
            End If


            CmdFrm = New SqlCommand(codSql, CadSis.conn)
            CmdFrm.Parameters.AddWithValue("@exercicio", CadSis.WkExercicio)
            If grupo <> "" Then
                CmdFrm.Parameters.Add("@grupo", SqlDbType.Int).Value = CInt(grupo)
            End If
            Try

                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                adpFrm = New SqlDataAdapter(CmdFrm)
                ' Turns off constraint checking so that Fill loads the joined rows without
                ' enforcing keys or constraints on the DataSet.
                dsfrm.EnforceConstraints = False
                adpFrm.Fill(dsfrm)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' After this message execution continues with an empty DataSet. Tables(0) below
                ' then throws, and the outer Catch ignores that error.
                MsgBox(ex.Message)
            Finally
                ' Runs whether or not the fill succeeded, closing the shared connection and
                ' disposing the command.
                CadSis.conn.Close()
                CmdFrm.Dispose()
            End Try

            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus


            grid.DataSource = dsfrm
            ' Points the grid at the first filled table by name, which links the DataSet to the
            ' view's columns.
            grid.DataMember = dsfrm.Tables(0).ToString

            grid1.ClearColumnsFilter()
            grid1.OptionsFind.ClearFindOnClose = True

            grid1.OptionsView.ColumnAutoWidth = False

            ' Column settings here go by position, so they depend on the SELECT order: Exercicio,
            ' Grupo, DescricaoGrupo, SubItemLista, lei_municipal, DescItemLista, Aliquota,
            ' ISSRetido. Changing that order means changing these indexes. The two description
            ' columns get blank captions.
            grid1.Columns(0).Caption = "Exercício"
            grid1.Columns(0).Width = 50
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "Grupo"
            grid1.Columns(1).Width = 50
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = " "
            grid1.Columns(2).Width = 250
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Item"
            grid1.Columns(3).Width = 50
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Cód Lei Munic."
            grid1.Columns(4).Width = 50
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = " "
            grid1.Columns(5).Width = 300
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Aliquota"
            grid1.Columns(6).Width = 50
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Retido"
            grid1.Columns(7).Width = 50
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try
    End Sub
End Class
