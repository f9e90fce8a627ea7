' Supports FrmAguaExtratoLancamento: it resets its filter controls, loads its contributor and
' category combo boxes from SQL Server through the shared conn connection, and checks whether a
' connection number exists. The two contributor combos receive identical lists, one for each
' filter set, and each shows the contributor name while holding the connection's cadastro as its
' value.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class dbAguaExtratoLancamento
    ''' <summary>
    ''' Clears both filter sets, the plain controls and those ending in 1, and also the category
    ''' combo.
    ''' </summary>
    Public Sub limpar()
        FrmAguaExtratoLancamento.TxtMes.Text = ""
        FrmAguaExtratoLancamento.TxtAno.Text = ""
        FrmAguaExtratoLancamento.TxtCadastro.Text = ""
        FrmAguaExtratoLancamento.CmbContribuinte.SelectedValue = -1
        FrmAguaExtratoLancamento.TxtMes1.Text = ""
        FrmAguaExtratoLancamento.TxtAno1.Text = ""
        FrmAguaExtratoLancamento.TxtCadastro1.Text = ""
        FrmAguaExtratoLancamento.CmbContribuinte1.SelectedValue = -1
        FrmAguaExtratoLancamento.CmbCategoria.SelectedValue = -1
    End Sub
    Public Sub AlimentaContribuinte()
    Try
      ' Lists one entry per water connection, ordered by name, so a contributor with several
      ' connections appears once for each cadastro. Fill opens and closes conn itself when conn is
      ' closed.
      Dim da As New SqlDataAdapter("select tb_cadlig_agua.cadastro,tb_contribuinte.nome from tb_cadlig_agua inner join tb_contribuinte on tb_cadlig_agua.contribuinte = tb_contribuinte.codigo order by tb_contribuinte.nome", conn)
    Dim ds As New DataSet
      da.Fill(ds)
        FrmAguaExtratoLancamento.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
        FrmAguaExtratoLancamento.CmbContribuinte.DisplayMember = "nome"
        FrmAguaExtratoLancamento.CmbContribuinte.ValueMember = "cadastro"

    Catch ex As Exception
        MsgBox("Erro ao carregar os contribuintes")
    End Try
    End Sub
    Public Sub AlimentaContribuinte1()
        Try
            ' Loads the same list as AlimentaContribuinte for the second filter set's combo.
            Dim da As New SqlDataAdapter("select tb_cadlig_agua.cadastro,tb_contribuinte.nome from tb_cadlig_agua inner join tb_contribuinte on tb_cadlig_agua.contribuinte = tb_contribuinte.codigo order by tb_contribuinte.nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmAguaExtratoLancamento.CmbContribuinte1.DataSource = ds.Tables(0).DefaultView
            FrmAguaExtratoLancamento.CmbContribuinte1.DisplayMember = "nome"
            FrmAguaExtratoLancamento.CmbContribuinte1.ValueMember = "cadastro"

        Catch ex As Exception
            MsgBox("Erro ao carregar os contribuintes")
        End Try
    End Sub
    Public Sub AlimentaCategoria()
        Try
            ' The display text joins code and description, as in "3 - description", while codigo
            ' remains the bound value.
            Dim da As New SqlDataAdapter("SELECT codigo, CAST(codigo AS varchar) + ' - ' + descricao AS descricao FROM tb_agua_categoria ORDER BY codigo", conn)
            Dim dtCategorias As New DataTable()
            da.Fill(dtCategorias)

            FrmAguaExtratoLancamento.CmbCategoria.DataSource = dtCategorias.DefaultView
            FrmAguaExtratoLancamento.CmbCategoria.DisplayMember = "descricao"
            FrmAguaExtratoLancamento.CmbCategoria.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar as categorias")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the string "Erro" when no tb_cadlig_agua row has this cadastro and an empty string
    ''' when at least one does. The Finally block closes conn even when the query fails, and the
    ''' error still reaches the caller.
    ''' </summary>
    Function BuscaCadastro(ByVal cadastro As Double)

        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "Select count(*) from tb_cadlig_agua where cadastro = @cadastro"
        cmd.Parameters.AddWithValue("@cadastro", cadastro)
        cmd.Connection = conn
        Dim resultado As Integer
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            resultado = cmd.ExecuteScalar
        Finally
            conn.Close()
        End Try
        If resultado = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
End Class
