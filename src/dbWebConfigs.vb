''' <summary>
''' The taxpayers' web portal permissions (ITBI, bookkeeping, financial bookkeeping, invoices):
''' table web_tb_DireitosAcesso, one row a CPF or CNPJ, beside the taxpayers (tb_contribuinte)
''' and their fiscal registers (tb_cadastro_fiscal), through the shared connection conn.
''' Used by FrmContribuinte's WEB tab and FrmWeb_PermissaoUsuario.
''' </summary>
Public Class dbWebConfigs

    Private Function Consulta(ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        Dim tb As New DataTable
        Dim da As New SqlClient.SqlDataAdapter(sql, conn)
        For i = 0 To valores.Length - 1
            da.SelectCommand.Parameters.AddWithValue("@p" & i, valores(i))
        Next
        Try
            da.Fill(tb)
        Finally
            conn.Close()
        End Try
        Return tb
    End Function

    ''' <summary>
    ''' The permission row of a taxpayer code, found through its CPF or CNPJ, with each flag as a
    ''' Boolean. No row when nothing was granted yet.
    ''' </summary>
    Public Function BuscarPermissoes(ByVal contribuinte As Integer) As DataTable
        Return Consulta("SELECT TOP 1 d.cpfcnpj, CAST(ISNULL(d.ITBI,0) AS bit) AS ITBI, CAST(ISNULL(d.Escrituracao,0) AS bit) AS Escrituracao, " &
                        "CAST(ISNULL(d.EscrituracaoFinanceira,0) AS bit) AS EscrituracaoFinanceira, CAST(ISNULL(d.NotaFiscal,0) AS bit) AS NotaFiscal, " &
                        "CAST(ISNULL(d.Web,0) AS bit) AS Web FROM web_tb_DireitosAcesso d INNER JOIN tb_contribuinte c " &
                        "ON d.cpfcnpj = (CASE WHEN ISNULL(c.cnpj,'') <> '' THEN c.cnpj ELSE c.cpf END) WHERE c.codigo = @p0 AND d.cpfcnpj <> ''", contribuinte)
    End Function

    ''' <summary>The fiscal registers (ISS) of a taxpayer code.</summary>
    Public Function BuscarCadastroFiscal(ByVal contribuinte As Integer) As DataTable
        Return Consulta("SELECT cadastro, razaosocial, cpfcnpj FROM tb_cadastro_fiscal WHERE contribuinte = @p0", contribuinte)
    End Function

    ''' <summary>The active taxpayers that have a CPF or CNPJ, by name (codigo, nome).</summary>
    Public ReadOnly Property BuscarContribuintesWeb As DataTable
        Get
            Return Consulta("SELECT codigo, nome FROM tb_contribuinte WHERE dt_exclusao IS NULL AND (ISNULL(cpf,'') <> '' OR ISNULL(cnpj,'') <> '') ORDER BY nome")
        End Get
    End Property

    ''' <summary>The CNPJ of a taxpayer code, or its CPF when it has no CNPJ; "" when unknown.</summary>
    Public Function BuscarDocumentoContribuinte(ByVal contribuinte As String) As String
        Dim tb = Consulta("SELECT CASE WHEN ISNULL(cnpj,'') <> '' THEN cnpj ELSE ISNULL(cpf,'') END AS documento FROM tb_contribuinte WHERE codigo = @p0", Val(contribuinte))
        If tb.Rows.Count = 0 Then Return ""
        Return tb.Rows(0)("documento").ToString
    End Function

    Private Function Executar(ByVal sql As String, ByVal itbi As Boolean, ByVal escrituracao As Boolean, ByVal escrituracao_financeira As Boolean, ByVal nota As Boolean, ByVal usuario As Integer, ByVal cpfcnpj As String, ByVal web As Boolean) As Integer
        Dim cm As New SqlClient.SqlCommand(sql, conn)
        cm.Parameters.Add("@itbi", SqlDbType.Int).Value = If(itbi, 1, 0)
        cm.Parameters.Add("@escrituracao", SqlDbType.Int).Value = If(escrituracao, 1, 0)
        cm.Parameters.Add("@financeira", SqlDbType.Int).Value = If(escrituracao_financeira, 1, 0)
        cm.Parameters.Add("@nota", SqlDbType.Int).Value = If(nota, 1, 0)
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
        cm.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
        cm.Parameters.Add("@web", SqlDbType.Int).Value = If(web, 1, 0)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            Return cm.ExecuteNonQuery()
        Catch ex As Exception
            Return 0
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>Writes a new permission row for the document; returns the rows written (1).</summary>
    Public Function InserirPermissao(ByVal itbi As Boolean, ByVal escrituracao As Boolean, ByVal escrituracao_financeira As Boolean, ByVal nota As Boolean, ByVal usuario As Integer, ByVal cpfcnpj As String, ByVal web As Boolean) As Integer
        Return Executar("INSERT INTO web_tb_DireitosAcesso (CPFCNPJ,IDUsuarioAutorizador,ITBI,Escrituracao,EscrituracaoFinanceira,NotaFiscal,Web) VALUES (@cpfcnpj,@usuario,@itbi,@escrituracao,@financeira,@nota,@web)",
                        itbi, escrituracao, escrituracao_financeira, nota, usuario, cpfcnpj, web)
    End Function

    ''' <summary>Rewrites the permission row of the document; returns the rows changed.</summary>
    Public Function AtualizarPermissao(ByVal itbi As Boolean, ByVal escrituracao As Boolean, ByVal escrituracao_financeira As Boolean, ByVal nota As Boolean, ByVal usuario As Integer, ByVal cpfcnpj As String, ByVal web As Boolean) As Integer
        Return Executar("UPDATE web_tb_DireitosAcesso SET IDUsuarioAutorizador = @usuario, ITBI = @itbi, Escrituracao = @escrituracao, EscrituracaoFinanceira = @financeira, NotaFiscal = @nota, Web = @web WHERE cpfcnpj = @cpfcnpj",
                        itbi, escrituracao, escrituracao_financeira, nota, usuario, cpfcnpj, web)
    End Function

End Class
