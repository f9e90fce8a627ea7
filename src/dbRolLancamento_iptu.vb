' Reads IPTU data for the tax roll screen through the shared conn: the single-payment discount for
' a year and system, the taxpayer code of a cadastro, and the cadastro list that fills the
' screen's two taxpayer combo boxes. Each query runs through a SqlDataAdapter, whose Fill opens a
' closed connection and closes it again, so these methods do not leave conn open. Limpar resets
' both the first and the Final entry pairs on FrmRolLancamento_iptu together.
Imports MySql.Data.MySqlClient
Public Class dbRolLancamento_iptu

    ''' <summary>
    ''' Returns desconto_unica from the first tb_vencimento row that matches the year and
    ''' cod_sistema, or 0 when no row matches. When several rows match, only the first one returned
    ''' counts.
    ''' </summary>
    Public Function VerificaDesconto(ByVal exercicio As Integer, ByVal cod_sistema As Integer)
        Dim WkDesc As Decimal = 0s

        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_vencimento where exercicio = @exercicio and cod_sistema=@cod_sistema", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
        da.Fill(ds)

        If ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = ds.Tables(0).Rows(0)

            WkDesc = row("desconto_unica")

        Else
            WkDesc = 0
        End If

        Return WkDesc

    End Function


    ''' <summary>
    ''' Any failure returns 0, including a cadastro with no row for the year, because Rows(0) then
    ''' throws. A row whose contribuinte is null also yields 0.
    ''' </summary>
    Public Function BuscaContribuinteIptu(ByVal exercicio As Double, ByVal cadastro As Double)
        Dim WkCodUsuario As Double = 0.ToString

        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio=@exercicio and cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)

            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("contribuinte")) Then WkCodUsuario = row("contribuinte")

            Return WkCodUsuario
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Binds CmbContribuinte to the year's cadastros, ordered by taxpayer name. Each item shows nom
    ''' and gives cad as its SelectedValue. Errors are shown in a message box.
    ''' </summary>
    Sub AlimentaCadastroIptu(ByVal exercicio As Integer)
        Try
            Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.cadastro as cad,contri.nome as nom from tb_cadastro_iptu inner join tb_contribuinte as contri on tb_cadastro_iptu.contribuinte = contri.codigo where tb_cadastro_iptu.exercicio = @exercicio order by contri.nome", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            da.Fill(ds)

            FrmRolLancamento_iptu.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmRolLancamento_iptu.CmbContribuinte.DisplayMember = "nom"
            FrmRolLancamento_iptu.CmbContribuinte.ValueMember = "cad"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same query as AlimentaCadastroIptu but binds the result to CmbContribuinteFinal.
    ''' Errors are swallowed, so the combo keeps its previous contents and no message appears.
    ''' </summary>
    Sub AlimentaCadastroIptuFinal(ByVal exercicio As Integer)
        Try
            Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.cadastro as cad,contri.nome as nom from tb_cadastro_iptu inner join tb_contribuinte as contri on tb_cadastro_iptu.contribuinte = contri.codigo where tb_cadastro_iptu.exercicio = @exercicio order by contri.nome", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            da.Fill(ds)

            FrmRolLancamento_iptu.CmbContribuinteFinal.DataSource = ds.Tables(0).DefaultView
            FrmRolLancamento_iptu.CmbContribuinteFinal.DisplayMember = "nom"
            FrmRolLancamento_iptu.CmbContribuinteFinal.ValueMember = "cad"
        Catch ex As Exception

        End Try

    End Sub

    Sub Limpar()

        FrmRolLancamento_iptu.TxtCadastro.Text = ""
        FrmRolLancamento_iptu.CmbContribuinte.SelectedValue = -1

        FrmRolLancamento_iptu.TxtCadastroFinal.Text = ""
        FrmRolLancamento_iptu.CmbContribuinteFinal.SelectedValue = -1

    End Sub

End Class
