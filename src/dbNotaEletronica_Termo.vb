Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

''' <summary>
''' Data for the term of receipt of a provider's web password (FrmNotaEletronica_Termo): the
''' providers with electronic invoices, and whether a password was generated for one. The form's
''' default instance is the one filled, as in the other invoice screens.
''' </summary>
Public Class dbNotaEletronica_Termo

    Sub Limpar()
        FrmNotaEletronica_Termo.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_Termo.CmbCadFiscal.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' "" when tb_cadastro_fiscal has the CPF/CNPJ, "Erro" when it has not.
    ''' </summary>
    Function BuscaCadastroFiscal(ByVal cpfcnpj As String) As String
        Dim cmd As New SqlCommand("Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj", conn)
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim total As Integer = cmd.ExecuteScalar
        conn.Close()
        If total = 0 Then Return "Erro"
        Return ""
    End Function

    Sub AlimentaCadastroFiscal()
        Try
            Dim da As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmNotaEletronica_Termo.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_Termo.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_Termo.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Web version: "" when the provider has its user on the web server (fr_usuario, written by
    ''' the incorporation), otherwise the reason. The server is the "notaeletronica" row of
    ''' tb_configuracao_web.
    ''' </summary>
    Function BuscaSenha(ByVal cpfcnpj As String) As String
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then Return "Configurar conexão com o banco de dados web"
            Dim row As DataRow = ds.Tables(0).Rows(0)
            Dim erro As String = ConectaInternet(row("host_name").ToString, row("usuario").ToString, Crypt(row("senha")), row("data_base").ToString, row("porta").ToString)
            If erro <> "" Then Return erro

            Dim cmd As New MySqlCommand("Select count(*) from fr_usuario where usr_login = @usr_login", conn_internet)
            cmd.Parameters.AddWithValue("@usr_login", If(cpfcnpj, ""))
            conn_internet.Open()
            Dim total As Integer = cmd.ExecuteScalar
            conn_internet.Close()
            If total = 0 Then Return "Sem senha"
            Return ""
        Catch ex As Exception
            If conn_internet.State = ConnectionState.Open Then conn_internet.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Local version: "" when tb_notaeletronica_senha_prestador holds a password for the
    ''' provider, "Sem senha" when it does not.
    ''' </summary>
    Function BuscaSenhaLocal(ByVal cpfcnpj As String) As String
        Dim cmd As New SqlCommand("Select count(*) from tb_notaeletronica_senha_prestador where cpfcnpj = @cpfcnpj", conn)
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = If(cpfcnpj, "")
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim total As Integer = cmd.ExecuteScalar
        conn.Close()
        If total = 0 Then Return "Sem senha"
        Return ""
    End Function

End Class
