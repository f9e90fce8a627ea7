Imports System.Data.SqlClient

''' <summary>
''' Opening of a year (FrmAberturaExercicio): each Gerar copies one table's rows of the base year
''' (the year before, unless the form names one) into the new year, raising the amounts by the
''' index given (%) where the form asks for one, rounded to 2 places or, without ChDecimais, to
''' whole numbers. Each returns "" when done, or the text to show: one starting with "10" means the
''' new year has rows already, and the form then offers the matching Excluir.
''' </summary>
Public Class dbAberturaExercicio

    ''' <summary>
    ''' Copies the rows of the base year into the new one. ajustes gives, by column, the expression
    ''' written in place of the column (over alias t of the base row); @indice and @casas hold the
    ''' index and the places. A table that may be reopened only when empty for the year says so by
    ''' vazio: then rows already there give the "10" answer.
    ''' </summary>
    Private Function Copiar(ByVal tabela As String, ByVal descricao As String, ByVal exercicio As Integer, ByVal base As Integer,
                            Optional ByVal indice As Decimal = 0, Optional ByVal decimais As Boolean = True,
                            Optional ByVal ajustes As Dictionary(Of String, String) = Nothing, Optional ByVal vazio As Boolean = True) As String
        Try
            If vazio AndAlso Contar(tabela, exercicio) > 0 Then
                Return "10 - Já existem registros de " & descricao & " para o exercício " & exercicio & "!"
            End If
            If Contar(tabela, base) = 0 Then Return "Não há registros de " & descricao & " no exercício base " & base & "!"
            Dim colunas As New List(Of String)
            Dim modelo As New DataTable
            Dim da As New SqlDataAdapter("Select top 0 * from " & tabela, conn)
            da.Fill(modelo)
            For Each c As DataColumn In modelo.Columns
                If Not c.ColumnName.Equals("id", StringComparison.OrdinalIgnoreCase) Then colunas.Add(c.ColumnName)
            Next
            Dim origem = colunas.Select(Function(c) If(c.Equals("exercicio", StringComparison.OrdinalIgnoreCase), "@exercicio",
                                                       If(ajustes IsNot Nothing AndAlso ajustes.ContainsKey(c), ajustes(c), "t." & c)))
            Dim cmd As New SqlCommand("INSERT INTO " & tabela & " (" & String.Join(",", colunas) & ") SELECT " & String.Join(",", origem) &
                                      " FROM " & tabela & " t WHERE t.exercicio = @base", conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@base", SqlDbType.Int).Value = base
            cmd.Parameters.Add("@indice", SqlDbType.Decimal).Value = indice
            cmd.Parameters.Add("@casas", SqlDbType.Int).Value = If(decimais, 2, 0)
            If Not vazio Then cmd.CommandText &= " AND NOT EXISTS (SELECT 1 FROM " & tabela & " n WHERE n.exercicio = @exercicio AND n.cadastro = t.cadastro)"
            cmd.CommandTimeout = 0
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro na geração de " & descricao & ": " & ex.Message
        End Try
    End Function

    ''' <summary>Each column raised by the index: ROUND(t.col * (1 + indice / 100), casas).</summary>
    Private Shared Function Reajuste(ByVal ParamArray colunas As String()) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each c In colunas
            d(c) = "ROUND(CAST(t." & c & " AS numeric(15,2)) * (1 + @indice / 100), @casas)"
        Next
        Return d
    End Function

    Private Function Contar(ByVal tabela As String, ByVal exercicio As Integer) As Integer
        Dim cmd As New SqlCommand("Select count(*) from " & tabela & " where exercicio = @exercicio", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim n As Integer = cmd.ExecuteScalar
        conn.Close()
        Return n
    End Function

    Private Function Excluir(ByVal tabela As String, ByVal exercicio As Integer) As String
        Try
            Dim cmd As New SqlCommand("delete from " & tabela & " where exercicio = @exercicio", conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return ex.Message
        End Try
    End Function

    '--------------------------------------------------------------------------------------------
    ' Properties, accounts and tributes
    '--------------------------------------------------------------------------------------------
    ''' <summary>
    ''' The properties of the base year (and their construction points) that the new year lacks;
    ''' it may run again to bring in those registered since.
    ''' </summary>
    Public Function GerarImoveis(ByVal exercicio As Integer, ByVal base As Integer) As String
        Dim msg = Copiar("tb_cadastro_iptu", "imóveis", exercicio, base, vazio:=False)
        If msg <> "" Then Return msg
        Return Copiar("tb_cadastro_iptu_pontos", "pontos dos imóveis", exercicio, base, vazio:=False)
    End Function

    Public Function GerarPlanodeContas(ByVal exercicio As Integer) As String
        Return Copiar("tb_planodecontas", "plano de contas", exercicio, exercicio - 1)
    End Function

    ''' <summary>The local plan points at the new year's accounts, found by their code.</summary>
    Public Function GerarPlanoLocal(ByVal exercicio As Integer) As String
        Dim ajustes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"id_planodecontas", "(SELECT MIN(pn.id) FROM tb_planodecontas po, tb_planodecontas pn WHERE po.id = t.id_planodecontas AND pn.codigo = po.codigo AND pn.exercicio = @exercicio)"}}
        Return Copiar("tb_planolocal", "plano local", exercicio, exercicio - 1, ajustes:=ajustes)
    End Function

    ''' <summary>A tribute's plan (tb_planolocal.id) becomes the new year's entry of the same ficha, when there is one.</summary>
    Public Function GerarTributos(ByVal exercicio As Integer, ByVal base As Integer) As String
        Dim ajustes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"plano", "ISNULL((SELECT MIN(pn.id) FROM tb_planolocal po, tb_planolocal pn WHERE po.id = t.plano AND pn.ficha = po.ficha AND pn.exercicio = @exercicio), t.plano)"}}
        Return Copiar("tb_tributos", "tributos", exercicio, base, ajustes:=ajustes)
    End Function

    Public Function GerarParametros(ByVal exercicio As Integer) As String
        Return Copiar("tb_parametros", "parâmetros do sistema", exercicio, exercicio - 1)
    End Function

    Public Function ExcluirParametros(ByVal exercicio As Integer) As String
        Return Excluir("tb_parametros", exercicio)
    End Function

    Public Function GerarMultaJuros(ByVal exercicio As Integer) As String
        Return Copiar("tb_indice", "multa e juros", exercicio, exercicio - 1)
    End Function

    '--------------------------------------------------------------------------------------------
    ' Fiscal
    '--------------------------------------------------------------------------------------------
    Public Function GerarItensFiscal(ByVal exercicio As Integer) As String
        Return Copiar("tb_itens_fiscal", "itens fiscais", exercicio, exercicio - 1)
    End Function

    Public Function GerarWebTbServicos(ByVal exercicio As Integer) As String
        Return Copiar("web_tb_servico", "itens fiscais (web serviços)", exercicio, exercicio - 1)
    End Function

    Public Function GerarItensFiscalVlr(ByVal exercicio As Integer) As String
        Return Copiar("tb_fiscal_atividades_vlr", "valores dos itens fiscais", exercicio, exercicio - 1)
    End Function

    ''' <summary>Raises the year's fiscal items (value and floor) by the index.</summary>
    Public Function AtualizaItensFiscal(ByVal exercicio As Integer, ByVal indice As Decimal, ByVal decimais As Boolean) As String
        Try
            Dim cmd As New SqlCommand("UPDATE tb_itens_fiscal SET valor = ROUND(valor * (1 + @indice / 100), @casas), valor_piso = ROUND(valor_piso * (1 + @indice / 100), @casas) WHERE exercicio = @exercicio", conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@indice", SqlDbType.Decimal).Value = indice
            cmd.Parameters.Add("@casas", SqlDbType.Int).Value = If(decimais, 2, 0)
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro na atualização dos itens fiscais: " & ex.Message
        End Try
    End Function

    '--------------------------------------------------------------------------------------------
    ' IPTU tables
    '--------------------------------------------------------------------------------------------
    Public Function GerarTipoConstrucao(ByVal exercicio As Integer, ByVal indice As Decimal, ByVal decimais As Boolean, ByVal base As Integer) As String
        Return Copiar("tb_tipoconstrucao_iptu", "tipos de construção", exercicio, base, indice, decimais, Reajuste("valor_predial"))
    End Function

    Public Function ExcluirTipoConstrucao(ByVal exercicio As Integer) As String
        Return Excluir("tb_tipoconstrucao_iptu", exercicio)
    End Function

    Public Function GerarSetorIptu(ByVal exercicio As Integer, ByVal indice As Decimal, ByVal decimais As Boolean, ByVal base As Integer) As String
        Return Copiar("tb_setor_iptu", "setores do IPTU", exercicio, base, indice, decimais, Reajuste("valor_predial", "valor_territorial"))
    End Function

    Public Function ExcluirSetorIptu(ByVal exercicio As Integer) As String
        Return Excluir("tb_setor_iptu", exercicio)
    End Function

    Public Function GerarEstConserIptu(ByVal exercicio As Integer, ByVal indice As Decimal, ByVal decimais As Boolean, ByVal base As Integer) As String
        Return Copiar("tb_estadoconservacao_iptu", "estados de conservação", exercicio, base, indice, decimais, Reajuste("valor"))
    End Function

    Public Function ExcluirEstConserIptu(ByVal exercicio As Integer) As String
        Return Excluir("tb_estadoconservacao_iptu", exercicio)
    End Function

    Public Function GerarSecaoFace(ByVal exercicio As Integer, ByVal indice As Decimal, ByVal decimais As Boolean, ByVal base As Integer) As String
        ' The screen numbers sections by codigo across the years: the copies take the next free codes.
        ' Its values are text with a decimal comma, as typed (and read by the calculation) in pt-BR: read and written back so.
        Dim ajustes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each c In {"valor_predial", "valor_territorial"}
            ajustes(c) = "REPLACE(LTRIM(STR(ROUND(CAST(REPLACE(REPLACE(t." & c & ", '.', ''), ',', '.') AS numeric(15,2)) * (1 + @indice / 100), @casas), 15, @casas)), '.', ',')"
        Next
        ajustes("codigo") = "(SELECT ISNULL(MAX(codigo), 0) FROM tb_iptu_secao) + ROW_NUMBER() OVER (ORDER BY t.codigo)"
        Return Copiar("tb_iptu_secao", "seções / faces", exercicio, base, indice, decimais, ajustes)
    End Function

    Public Function ExcluirSecaoFaceIptu(ByVal exercicio As Integer) As String
        Return Excluir("tb_iptu_secao", exercicio)
    End Function

    Public Function GerarQuadraLogradouro(ByVal exercicio As Integer, ByVal indice As Decimal, ByVal decimais As Boolean, ByVal base As Integer) As String
        Return Copiar("tb_quadra_iptu", "quadras / logradouros", exercicio, base, indice, decimais, Reajuste("valor"))
    End Function

    Public Function ExcluirQuadraLogradouroIptu(ByVal exercicio As Integer) As String
        Return Excluir("tb_quadra_iptu", exercicio)
    End Function

    Public Function GerarItensCalculoIPTU(ByVal exercicio As Integer) As String
        Return Copiar("tb_itens_iptu", "itens de cálculo do IPTU", exercicio, exercicio - 1)
    End Function

    '--------------------------------------------------------------------------------------------
    ' Water
    '--------------------------------------------------------------------------------------------
    Public Function GerarCadMinimoAgua(ByVal exercicio As Integer, ByVal indice As Decimal) As String
        Return Copiar("tb_cadminimo_agua", "consumo mínimo da água", exercicio, exercicio - 1, indice, True,
                      Reajuste("valor_agua_resid", "valor_agua_comercial", "valor_agua_industrial", "valor_agua_outros", "valor_esgoto_resid",
                               "valor_esgoto_comercial", "valor_esgoto_industrial", "valor_esgoto_outros", "valor_hidrometro", "valor_expediente"))
    End Function

    Public Function GerarCadExcesso(ByVal exercicio As Integer, ByVal indice As Decimal) As String
        Return Copiar("tb_cadexcesso_agua", "consumo em excesso da água", exercicio, exercicio - 1, indice, True,
                      Reajuste("valor_agua_resid", "valor_agua_comercial", "valor_agua_industrial", "valor_agua_outros", "valor_esgoto_resid",
                               "valor_esgoto_comercial", "valor_esgoto_industrial", "valor_esgoto_outros"))
    End Function

    Public Function GerarCobranca(ByVal exercicio As Integer, ByVal indice As Decimal) As String
        Return Copiar("tb_cobranca_agua", "tabela de cobrança da água", exercicio, exercicio - 1, indice, True,
                      Reajuste("valor_agua", "valor_esgoto", "valor_expediente"))
    End Function

    Public Function ExcluirCobrancaAgua(ByVal exercicio As Integer) As String
        Return Excluir("tb_cobranca_agua", exercicio)
    End Function

End Class
