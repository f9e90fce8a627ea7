' Reads tb_fiscal_tipocadastro and tb_cadastro_fiscal through the shared conn to fill
' FrmConsultaTipoCadastro's type combo, a type grid and its count box. AlimentaGrid and
' AlimentaQuantidade open conn only if it is closed and close it when done. AlimentaTipoCadastro
' uses an adapter with a query string, which opens and closes conn for it. Errors in the first two
' methods show a message box.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Public Class dbConsultaTipoCadastro
    Public Sub AlimentaTipoCadastro()

        Try
            Dim Da As New SqlDataAdapter("select codigo,descricao from tb_fiscal_tipocadastro order by descricao", conn)
            Dim Ds As New DataSet
            Da.Fill(ds)

            ' The combo lists descricao, and its SelectedValue is the matching codigo.
            FrmConsultaTipoCadastro.CmbTipoCadastro.DataSource = Ds.Tables(0).DefaultView
            FrmConsultaTipoCadastro.CmbTipoCadastro.DisplayMember = "descricao"
            FrmConsultaTipoCadastro.CmbTipoCadastro.ValueMember = "codigo"

           
        Catch ex As Exception
            MsgBox("Erro ao carregar os tipos de cadastros, informe Exemplo Sistemas!")
        End Try
       

    End Sub

    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal tipocadastro As Integer)
        Try
            Dim ds As New DataSet
            Dim sql As String = ""
            sql = "select * from tb_fiscal_tipocadastro where codigo = @tipocadastro"
            ' A tipocadastro of 0 means every type, so the WHERE clause is dropped and the
            ' parameter added below goes unused. For example, 0 lists all rows, while 3 lists only
            ' the row with codigo 3.
            If tipocadastro = 0 Then
                sql = "select * from tb_fiscal_tipocadastro"               
            End If
            Dim cmd As New SqlCommand(sql, conn)

            If conn.State = ConnectionState.Closed Then conn.Open()

            cmd.Parameters.Add("@tipocadastro", SqlDbType.Int).Value = tipocadastro

            Dim da As New SqlDataAdapter(cmd)
            ds.EnforceConstraints = False
            da.Fill(ds)
            conn.Close()
            cmd.Dispose()
            grid.DataSource = ds
            ' The table that Fill creates is shown by setting DataMember to its name.
            grid.DataMember = ds.Tables(0).ToString

            ' Widths are set by column position, so the query must return at least three columns.
            ' Fewer would throw, and the Catch below would report it.
            grid.Columns(0).Width = 50

            grid.Columns(1).Width = 200

            grid.Columns(2).Width = 420

        Catch ex As Exception
            MsgBox("Erro na consulta, favor informar Exemplo Sistemas!")
        End Try

    End Sub

    Public Sub AlimentaQuantidade(ByVal tipocadastro As Integer)
        Dim ds As New DataSet
        Dim sql As String = ""
        ' All registrations are counted only when no type is selected and cbTodos is checked.
        ' Otherwise the count is filtered by tipocadastro. This method has no Try, so a query
        ' error reaches the caller.
        If FrmConsultaTipoCadastro.CmbTipoCadastro.SelectedIndex = -1 And FrmConsultaTipoCadastro.cbTodos.Checked = True Then
            sql = "select count(cod_tipocadastro) from tb_cadastro_fiscal"

        Else
            sql = "select count(cod_tipocadastro) from tb_cadastro_fiscal where cod_tipocadastro = @tipocadastro"

        End If

        Dim cmd As New SqlCommand(sql, conn)
        Dim qtde As Integer
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.Parameters.Add("@tipocadastro", SqlDbType.Int).Value = tipocadastro
        qtde = CInt(cmd.ExecuteScalar)
        conn.Close()
        cmd.Dispose()
        FrmConsultaTipoCadastro.TxtQtdeTotal.Text = CStr(qtde)
    End Sub
End Class
