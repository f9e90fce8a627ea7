Imports System.Data.SqlClient

Public Class dbAguaExtratoLancamento

    ''' <summary>
    ''' Clears both sets of month, year and registration fields and both taxpayer lists, then the
    ''' category list, by setting each combo's SelectedValue to -1.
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

    ''' <summary>
    ''' Loads one entry per water connection, so a taxpayer with two connections appears twice; the
    ''' displayed name maps to the connection's registration number.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As SqlDataAdapter = New SqlDataAdapter("select tb_cadlig_agua.cadastro,tb_contribuinte.nome from tb_cadlig_agua " & _
                                                          "inner join tb_contribuinte on tb_cadlig_agua.contribuinte = tb_contribuinte.codigo " & _
                                                          "order by tb_contribuinte.nome", conn)
            Dim ds As New DataSet()
            ' The adapter opens and closes conn itself when it finds it closed, which is why there
            ' is no explicit Open here.
            da.Fill(ds)
            FrmAguaExtratoLancamento.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmAguaExtratoLancamento.CmbContribuinte.DisplayMember = "nome"
            FrmAguaExtratoLancamento.CmbContribuinte.ValueMember = "cadastro"
        Catch ex As Exception
            MsgBox("Erro ao carregar os contribuintes")
        End Try
    End Sub

    ''' <summary>
    ''' Same query as AlimentaContribuinte, bound to the second taxpayer combo so the two selections
    ''' are independent.
    ''' </summary>
    Public Sub AlimentaContribuinte1()
        Try
            Dim da As SqlDataAdapter = New SqlDataAdapter("select tb_cadlig_agua.cadastro,tb_contribuinte.nome from tb_cadlig_agua " & _
                                                          "inner join tb_contribuinte on tb_cadlig_agua.contribuinte = tb_contribuinte.codigo " & _
                                                          "order by tb_contribuinte.nome", conn)
            Dim ds As New DataSet()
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
            ' Each entry shows the code and description joined, so a row with codigo 2 displays as
            ' "2 - " followed by its description, while SelectedValue stays the numeric code.
            Dim da As SqlDataAdapter = New SqlDataAdapter("SELECT codigo, CAST(codigo AS varchar) + ' - ' + descricao AS descricao FROM tb_agua_categoria ORDER BY codigo", conn)
            Dim dt As New DataTable()
            da.Fill(dt)
            FrmAguaExtratoLancamento.CmbCategoria.DataSource = dt.DefaultView
            FrmAguaExtratoLancamento.CmbCategoria.DisplayMember = "descricao"
            FrmAguaExtratoLancamento.CmbCategoria.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar as categorias")
        End Try
    End Sub

    ''' <summary>
    ''' Counts connections with this registration number and returns "Erro" when there are none and
    ''' "" otherwise; callers test the returned text, not a Boolean.
    ''' </summary>
    Public Function BuscaCadastro(ByVal cadastro As Double)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadlig_agua where cadastro = @cadastro"
        cmd.Parameters.AddWithValue("@cadastro", cadastro)
        cmd.Connection = conn

        Dim i As Integer
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            i = cmd.ExecuteScalar
        Finally
            conn.Close()
        End Try

        ' A count of 2 or more is treated the same as 1, so any match counts as existing.
        If i = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

End Class
