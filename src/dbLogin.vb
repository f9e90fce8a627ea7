Imports System.Data.SqlClient

''' <summary>
''' The checks of the login (FrmLogin) and the company data of the chosen year. Users live in
''' tb_usuario (adm and agua hold "Sim"/"Não", inativo "S"/"N"), companies in tb_empresa, one row a
''' year. Every method works on the shared connection conn, opening it when closed and closing it
''' when done.
''' </summary>
Public Class dbLogin

    ''' <summary>
    ''' Tries the connection that busca_parametros_inicial set up. "" when it opens, "Erro" (after a
    ''' message) when it does not, so the caller can send the user to the setup screen.
    ''' </summary>
    Public Function Conexao() As String
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            conn.Close()
            Return ""
        Catch ex As Exception
            MsgBox("Erro ao conectar com o Banco de dados : " + ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Reads the entity of the latest year before the login, so WkCodFirma and WkDescricaoFirma
    ''' are known from the start. Returns how many company rows exist.
    ''' </summary>
    Public Function VerificaEmpresa() As Integer
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter("Select top 1 codigo, nome from tb_empresa order by exercicio_corrente desc", conn)
        da.Fill(dt)
        If dt.Rows.Count > 0 Then
            If Not IsDBNull(dt.Rows(0)("codigo")) Then WkCodFirma = dt.Rows(0)("codigo")
            WkDescricaoFirma = dt.Rows(0)("nome").ToString
        End If
        Return dt.Rows.Count
    End Function

    ''' <summary>
    ''' True when no active administrator exists yet: the login then asks for one (FrmUsuario).
    ''' </summary>
    Public Function VerificaUsuarios() As Boolean
        Dim cmd As New SqlCommand("Select count(*) from tb_usuario where adm = 'Sim' and ISNULL(inativo,'N') <> 'S'", conn)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim registros As Integer = cmd.ExecuteScalar()
        conn.Close()
        Return registros = 0
    End Function

    ''' <summary>
    ''' True when the user and password match an active user; WkCodUsuario then holds its id.
    ''' </summary>
    Public Function VerificaLogin(ByVal usuario As String, ByVal senha As String) As Boolean
        Dim dr As DataRow = BuscaUsuario(usuario, senha)
        If dr Is Nothing Then Return False
        WkCodUsuario = dr("id")
        Return True
    End Function

    ''' <summary>
    ''' A water-only user ("Sim") sees the water systems alone in the financial screens.
    ''' </summary>
    Public Sub VerificaUsuarioAgua(ByVal usuario As String, ByVal senha As String)
        Dim dr As DataRow = BuscaUsuario(usuario, senha)
        wkUsuarioAgua = "Não"
        If dr IsNot Nothing AndAlso Not IsDBNull(dr("agua")) Then wkUsuarioAgua = dr("agua").ToString
    End Sub

    ''' <summary>
    ''' True for an administrator; WkAdm keeps the stored "Sim"/"Não".
    ''' </summary>
    Public Function VerificaAdm(ByVal usuario As String, ByVal senha As String) As Boolean
        Dim dr As DataRow = BuscaUsuario(usuario, senha)
        WkAdm = ""
        If dr IsNot Nothing Then WkAdm = dr("adm").ToString
        Return WkAdm = "Sim"
    End Function

    ''' <summary>
    ''' "S" when the user's screens are controlled one by one (rows in tb_controle_formulario, read
    ''' by CadSis.VerificaFormulario), "" when the user is not restricted.
    ''' </summary>
    Public Function VerificaControleFormulario(ByVal id_usuario As Integer) As String
        Dim cmd As New SqlCommand("Select count(*) from tb_controle_formulario where id_usuario = @id_usuario", conn)
        cmd.Parameters.Add("@id_usuario", SqlDbType.Int).Value = id_usuario
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim registros As Integer = cmd.ExecuteScalar()
        conn.Close()
        If registros > 0 Then Return "S"
        Return ""
    End Function

    ''' <summary>
    ''' True when the entity has no record for the year (the login then offers to copy the
    ''' previous one or opens FrmEmpresa).
    ''' </summary>
    Public Function VerificaExercicioEmpresa(ByVal exercicio As Integer) As Boolean
        Dim cmd As New SqlCommand("Select count(*) from tb_empresa where exercicio_corrente = @exercicio", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim registros As Integer = cmd.ExecuteScalar()
        conn.Close()
        Return registros = 0
    End Function

    ''' <summary>
    ''' Copies the entity record of the latest year before the given one into that year.
    ''' </summary>
    Public Sub DuplicarEmpresa(ByVal exercicio As Integer)
        Const colunas As String = "codigo, nome, endereco, numero, complemento, bairro, uf, cidade, cep, telefones, cnpj, inscricao, prefeito, docto_prefeito, vice_prefeito, docto_vice, resp_setor, cargo_resp, brasao, resp_juridico, docto_juridico, resp_juridico1, docto_juridico1, ibge, praca_protesto, codigo_bp, ibge_comarca, url_protesto, usuario_protesto, senha_protesto, chave, liberado_ate"
        Dim cmd As New SqlCommand("INSERT INTO tb_empresa (exercicio_corrente, " & colunas & ") SELECT @exercicio, " & colunas &
                                  " FROM tb_empresa WHERE exercicio_corrente = (SELECT MAX(exercicio_corrente) FROM tb_empresa WHERE exercicio_corrente < @exercicio)", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Gives the new year the fine and interest indices (tb_indice) of the latest year before it,
    ''' unless the year already has its own.
    ''' </summary>
    Public Sub GerarIndice(ByVal exercicio As Integer)
        Dim cmd As New SqlCommand("Select count(*) from tb_indice where exercicio = @exercicio and dt_exclusao is null", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim registros As Integer = cmd.ExecuteScalar()
        If registros = 0 Then
            cmd.CommandText = "INSERT INTO tb_indice (exercicio, divida, qtd_dias, multa, juros, leicobranca, multa_diaria, usuario, limite_multa, leicobranca_juros)" &
                " SELECT @exercicio, divida, qtd_dias, multa, juros, leicobranca, multa_diaria, @usuario, limite_multa, leicobranca_juros FROM tb_indice" &
                " WHERE dt_exclusao is null and exercicio = (SELECT MAX(exercicio) FROM tb_indice WHERE exercicio < @exercicio and dt_exclusao is null)"
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.ExecuteNonQuery()
        End If
        conn.Close()
    End Sub

    ''' <summary>
    ''' Loads the entity of the year into the globals the screens read: code, name, CEP, city,
    ''' state, and the date the access key releases the system until (WkLiberado). With no key
    ''' stored nothing is released: WkLiberado is the earliest date.
    ''' </summary>
    Public Sub BuscaDadosEmpresa(ByVal exercicio As Integer)
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter("Select e.codigo, e.nome, e.cep, e.cidade, e.uf, c.cidnome, e.liberado_ate from tb_empresa e" &
                                     " left join tb_cidades c on c.cidadeid = e.cidade where e.exercicio_corrente = @exercicio", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.Fill(dt)
        WkLiberado = Date.MinValue
        If dt.Rows.Count = 0 Then Exit Sub
        Dim dr As DataRow = dt.Rows(0)
        If Not IsDBNull(dr("codigo")) Then WkCodFirma = dr("codigo")
        WkDescricaoFirma = dr("nome").ToString
        WkCep_Empresa = dr("cep").ToString
        WkCidade_Empresa = dr("cidade").ToString
        WkUF_Empresa = dr("uf").ToString
        WkCidade_Empresa_Nome = dr("cidnome").ToString
        If Not IsDBNull(dr("liberado_ate")) Then WkLiberado = dr("liberado_ate")
    End Sub

    Private Function BuscaUsuario(ByVal usuario As String, ByVal senha As String) As DataRow
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter("Select id, adm, agua from tb_usuario where usuario = @usuario and senha = @senha and ISNULL(inativo,'N') <> 'S'", conn)
        da.SelectCommand.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
        da.SelectCommand.Parameters.Add("@senha", SqlDbType.VarChar, 25).Value = senha
        da.Fill(dt)
        If dt.Rows.Count = 0 Then Return Nothing
        Return dt.Rows(0)
    End Function

End Class
