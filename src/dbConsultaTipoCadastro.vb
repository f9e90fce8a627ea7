Imports System.Data.SqlClient
Imports System.Windows

Public Class dbConsultaTipoCadastro

    ''' <summary>
    ''' Binds the form's combo to tb_fiscal_tipocadastro ordered by description, so the user sees
    ''' descricao while SelectedValue returns codigo. Any failure only shows a message box and
    ''' leaves the combo unbound.
    ''' </summary>
    Public Sub AlimentaTipoCadastro()
        Try
            Dim adp As New SqlDataAdapter("select codigo,descricao from tb_fiscal_tipocadastro order by descricao", conn)
            Dim ds As New DataSet
            adp.Fill(ds)
            With FrmConsultaTipoCadastro
                .CmbTipoCadastro.DataSource = ds.Tables(0).DefaultView
                .CmbTipoCadastro.DisplayMember = "descricao"
                .CmbTipoCadastro.ValueMember = "codigo"
            End With
        Catch ex As Exception
            MsgBox("Erro ao carregar os tipos de cadastros, informe Norlevo Software!")
        End Try
    End Sub
    ''' <summary>
    ''' Binds grid to one registration type or to all of them. The parameter is always added, even
    ''' when the unfiltered query does not use it.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal tipocadastro As Integer)
        Try
            Dim ds As New DataSet
            Dim strsql As String = ""
            strsql = "select * from tb_fiscal_tipocadastro where codigo = @tipocadastro"

            ' Zero means every type: AlimentaGrid(g, 0) lists all rows, while AlimentaGrid(g, 3)
            ' lists only codigo 3.
            If tipocadastro = 0 Then
                strsql = "select * from tb_fiscal_tipocadastro"
            End If

            Dim cmd As New SqlCommand(strsql, conn)
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            cmd.Parameters.Add("@tipocadastro", SqlDbType.Int).Value = tipocadastro
            Dim adp As New SqlDataAdapter(cmd)
            ds.EnforceConstraints = False
            adp.Fill(ds)

            ' The DataSet keeps its rows after the connection closes, so the grid can be bound
            ' afterwards.
            conn.Close()
            cmd.Dispose()
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            ' These widths index columns 0 to 2, so the query must return at least three columns;
            ' otherwise the error falls into the Catch below.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 200
            grid.Columns(2).Width = 420

        Catch ex As Exception
            MsgBox("Erro na consulta, favor informar Melvatix Software!")
        End Try
    End Sub
    ''' <summary>
    ''' Counts rows of tb_cadastro_fiscal and writes the total into TxtQtdeTotal. There is no Try
    ''' here, so database errors reach the caller.
    ''' </summary>
    Public Sub AlimentaQuantidade(ByVal tipocadastro As Integer)
        Dim ds As New DataSet
        Dim strsql As String = ""
        Dim qtde As Integer

        ' All types are counted only when no combo item is selected and cbTodos is checked; with
        ' an item selected, the count is filtered even if cbTodos is checked.
        If FrmConsultaTipoCadastro.CmbTipoCadastro.SelectedIndex = -1 And FrmConsultaTipoCadastro.cbTodos.Checked = True Then
            strsql = "select count(cod_tipocadastro) from tb_cadastro_fiscal"
        Else
            strsql = "select count(cod_tipocadastro) from tb_cadastro_fiscal where cod_tipocadastro = @tipocadastro"
        End If

        Dim cmd As New SqlCommand(strsql, conn)
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.Parameters.Add("@tipocadastro", SqlDbType.Int).Value = tipocadastro
        ' ExecuteScalar returns an Object holding the count, which is converted implicitly to
        ' Integer.
        qtde = cmd.ExecuteScalar
        conn.Close()
        cmd.Dispose()

        FrmConsultaTipoCadastro.TxtQtdeTotal.Text = qtde
    End Sub

End Class
