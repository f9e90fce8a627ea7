''' <summary>
''' Reads data for the FrmRolLancamentoIsstx form and fills its controls. It returns the
''' single-payment discount for a year and system, and looks up a taxpayer code by year and
''' cadastro. It also fills the two taxpayer combo boxes with the same list. Every method builds its
''' own parameterized adapter on conn, so no state is kept between calls. Limpar resets the controls
''' that the fill methods bind.
''' </summary>
Public Class dbRolLancamentoIsstx
    Public Function VerificaDesconto(ByVal exercicio As Integer, cod_sistema As Integer)
        Dim desconto As Decimal
        desconto = 0
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        da.Fill(ds)
        ' Only the first matching row is read. If no row matches the exercicio and cod_sistema,
        ' the result is 0. For example, exercicio 2020 and cod_sistema 3 with desconto_unica 10
        ' returns 10.
        If ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = ds.Tables(0).Rows(0)
            desconto = row("desconto_unica")
        Else
            desconto = 0
        End If
        Return desconto
    End Function
    Public Function BuscaContribuinteIptu(ByVal exercicio As Double, ByVal cadastro As Double)
        Dim cod_contribuinte As Double
        cod_contribuinte = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio=@exercicio and cadastro = @cadastro", conn)
            ' Both arguments arrive as Double and are sent as BigInt parameters.
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            ' If no row matches, Rows(0) throws and the Catch returns 0. The caller therefore gets
            ' 0 for no row, a null contribuinte or any query error alike.
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("contribuinte")) Then
                cod_contribuinte = row("contribuinte")
            End If
            Return cod_contribuinte
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Sub AlimentaCadastroIptu(ByVal exercicio As Integer)
        Try
            ' The inner join keeps only cadastros whose contribuinte exists in tb_contribuinte.
            ' The list is ordered by name for the dropdown.
            Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.cadastro as cad," & _
                                                   "contri.nome as nom " & _
                                                   "from tb_cadastro_iptu " & _
                                                   "inner join tb_contribuinte as contri on tb_cadastro_iptu.contribuinte = contri.codigo " & _
                                                   "where tb_cadastro_iptu.exercicio = @exercicio" & _
                                                   " order by contri.nome", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            da.Fill(ds)
            ' The combo shows the alias nom as text, while its SelectedValue yields the cadastro
            ' through the alias cad.
            FrmRolLancamentoIsstx.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmRolLancamentoIsstx.CmbContribuinte.DisplayMember = "nom"
            FrmRolLancamentoIsstx.CmbContribuinte.ValueMember = "cad"
        Catch ex As Exception
            ' Any query or binding error is shown to the user in a message box.
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub AlimentaCadastroIptuFinal(ByVal exercicio As Integer)
        Try
            ' Runs the same query as AlimentaCadastroIptu, but binds the result to
            ' CmbContribuinteFinal. An error here shows no message.
            Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.cadastro as cad," & _
                                                   "contri.nome as nom " & _
                                                   "from tb_cadastro_iptu " & _
                                                   "inner join tb_contribuinte as contri on tb_cadastro_iptu.contribuinte = contri.codigo " & _
                                                   "where tb_cadastro_iptu.exercicio = @exercicio" & _
                                                   " order by contri.nome", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            da.Fill(ds)
            FrmRolLancamentoIsstx.CmbContribuinteFinal.DataSource = ds.Tables(0).DefaultView
            FrmRolLancamentoIsstx.CmbContribuinteFinal.DisplayMember = "nom"
            FrmRolLancamentoIsstx.CmbContribuinteFinal.ValueMember = "cad"
        Catch ex As Exception

        End Try
    End Sub
    Public Sub Limpar()
        ' Clears both cadastro text boxes and sets SelectedValue to -1 on both combos.
        FrmRolLancamentoIsstx.TxtCadastro.Text = ""
        FrmRolLancamentoIsstx.CmbContribuinte.SelectedValue = -1
        FrmRolLancamentoIsstx.TxtCadastroFinal.Text = ""
        FrmRolLancamentoIsstx.CmbContribuinteFinal.SelectedValue = -1
    End Sub


End Class
