' Moves the yearly property register between the database and the default FrmCadastro_Iptu
' instance, together with its construction points, co-owners and links to water connections.
' Queries on the shared conn open it when it is closed and close it after each statement. The
' points of the record being edited live in #pontos_iptu on conn_temp, which stays open:
' CriarTempPontos creates that table, InserirPontos and DeletaPontos change it as boxes are
' ticked, and Gravar copies it into tb_cadastro_iptu_pontos. Carregar fills the screen, reloading
' the year-dependent lists when the year changes, then reads points, co-owners and links; the
' navigation methods find a neighbouring cadastro in the year and call Carregar.
Imports System.Data.SqlClient

''' <summary>
''' Data access of the property register FrmCadastro_Iptu (tb_cadastro_iptu, one row per fiscal year
''' and cadastro) with its construction points (tb_cadastro_iptu_pontos), co-owners (tb_socios,
''' system 2) and links to water connections (tb_vinculo_cadastros, IPTU is system 2, water 1).
''' Loaded values go into the default instance of FrmCadastro_Iptu, as in the other registers.
''' While the screen is open the points of the record on screen are kept in the temporary table
''' #pontos_iptu on conn_temp; Gravar writes them to tb_cadastro_iptu_pontos.
''' </summary>
Public Class dbCadastro_Iptu

    ''' <summary>
    ''' One item of the points list: the point's description is shown, its code is Valor.
    ''' </summary>
    Public Class MeuItemData
        Public Property Descricao As String
        Public Property Valor As Integer
        Public Sub New(ByVal descricao As String, ByVal valor As Integer)
            Me.Descricao = descricao
            Me.Valor = valor
        End Sub
        ''' <summary>
        ''' The list box displays ToString, so each item shows "code - description" while Valor
        ''' keeps the numeric point code, which CarregaPontos reads back from SelectedItem.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Descricao
        End Function
    End Class

#Region "Listas"

    ''' <summary>
    ''' Binds a combo to the first two columns of a query: the second is shown, the first is the
    ''' SelectedValue.
    ''' </summary>
    Private Sub Lista(ByVal combo As ComboBox, ByVal sql As String, Optional ByVal exercicio As Object = Nothing)
        ' Any error, such as a failing query, is caught and ignored, and the combo keeps its
        ' previous list.
        Try
            Dim da As New SqlDataAdapter(sql, conn)
            ' Every list names its parameter @exercicio, so the city lists also pass the state id
            ' through it. Val turns the value into a number before it goes into the int parameter.
            If exercicio IsNot Nothing Then da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = Val(exercicio)
            Dim dt As New DataTable
            da.Fill(dt)
            combo.DataSource = dt.DefaultView
            combo.DisplayMember = dt.Columns(1).ColumnName
            combo.ValueMember = dt.Columns(0).ColumnName
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AlimentaContribuinte()
        Lista(FrmCadastro_Iptu.CmbContribuinte, "select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome")
    End Sub

    Public Sub AlimentaSocio()
        Lista(FrmCadastro_Iptu.CmbSocio, "select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome")
    End Sub

    Public Sub AlimentaLogradouro()
        Lista(FrmCadastro_Iptu.CmbLogradouro, "select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome")
    End Sub

    Public Sub AlimentaUF()
        Lista(FrmCadastro_Iptu.CmbUf, "select EstadoID,EstadoSigla from tb_estados order by EstadoSigla")
    End Sub

    Public Sub AlimentaUFentrega()
        Lista(FrmCadastro_Iptu.CmbUfEntrega, "select EstadoID,EstadoSigla from tb_estados order by EstadoSigla")
    End Sub

    Public Sub AlimentaCidade(ByVal uf As Integer)
        Lista(FrmCadastro_Iptu.CmbCidade, "select CidadeID,CidNome from tb_cidades where EstadoID = @exercicio order by CidNome", uf)
    End Sub

    Public Sub AlimentaCidadeEntrega(ByVal uf As Integer)
        Lista(FrmCadastro_Iptu.CmbCidadeEntrega, "select CidadeID,CidNome from tb_cidades where EstadoID = @exercicio order by CidNome", uf)
    End Sub

    Public Sub AlimentaIsencao()
        ' Only exemption types of codigo_sistema 2 are offered, the same system number that the
        ' co-owner and link rows use for this register.
        Lista(FrmCadastro_Iptu.CmbCodigo_Isencao, "SELECT codigo,(cast(codigo as varchar) + ' - ' + cast(descricao as varchar)) as coluna12 FROM tb_tipoisencao where codigo_sistema = 2 order by codigo")
    End Sub

    Public Sub AlimentaTipo_Imovel()
        Lista(FrmCadastro_Iptu.CmbCodigo_TipoImovel, "SELECT codigo,(cast(codigo as varchar) + ' - ' + descricao) as coluna12 FROM tb_tipoimovel_iptu order by codigo")
    End Sub

    Public Sub AlimentaSetorIptu(ByVal exercicio As Integer)
        ' The sector, construction-type and conservation lists depend on the year; Carregar
        ' reloads all three when it shows a property of another year.
        Lista(FrmCadastro_Iptu.CmbCodigo_Setor, "SELECT codigo,(cast(codigo as varchar) + ' - ' + descricao) as coluna12 FROM tb_setor_iptu where exercicio = @exercicio order by codigo", exercicio)
    End Sub

    ''' <summary>
    ''' A construction type has one row per point, so each code is listed once.
    ''' </summary>
    Public Sub AlimentaTipo_Construcao(ByVal exercicio As Integer)
        ' The max() on descricao lets the group by return one description per code; when a code
        ' has several descriptions, the alphabetically greatest is shown.
        Lista(FrmCadastro_Iptu.CmbCodigo_TipodeConstrucao, "SELECT codigo,(cast(codigo as varchar) + ' - ' + max(descricao)) as coluna12 FROM tb_tipoconstrucao_iptu where exercicio = @exercicio group by codigo order by codigo", exercicio)
    End Sub

    Public Sub AlimentaEstadoConservacao(ByVal exercicio As Integer)
        Lista(FrmCadastro_Iptu.CmbCodigo_EstadoConservacao, "SELECT codigo,(cast(codigo as varchar) + ' - ' + descricao) as coluna12 FROM tb_estadoconservacao_iptu where exercicio = @exercicio order by codigo", exercicio)
    End Sub

    ''' <summary>
    ''' Sections and faces of a street in the year, as tb_iptu_secao holds them.
    ''' </summary>
    Public Sub CarregaSecao(ByVal exercicio As Integer, ByVal logradouro As Integer)
        ' Section and face are plain text items rather than a bound list, so Carregar selects them
        ' with FindStringExact on the stored text.
        Valores(FrmCadastro_Iptu.CmbSecao, "select distinct secao from tb_iptu_secao where exercicio = @exercicio and logradouro = @logradouro order by secao", exercicio, logradouro)
    End Sub

    Public Sub CarregaFace(ByVal exercicio As Integer, ByVal logradouro As Integer)
        Valores(FrmCadastro_Iptu.CmbFace, "select distinct face from tb_iptu_secao where exercicio = @exercicio and logradouro = @logradouro order by face", exercicio, logradouro)
    End Sub

    ''' <summary>
    ''' The combo is cleared only after the query succeeds, so on an error the old items remain.
    ''' </summary>
    Private Sub Valores(ByVal combo As ComboBox, ByVal sql As String, ByVal exercicio As Integer, ByVal logradouro As Integer)
        Try
            Dim da As New SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            Dim dt As New DataTable
            da.Fill(dt)
            combo.Items.Clear()
            For Each r As DataRow In dt.Rows
                combo.Items.Add(r(0).ToString)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub LimpaSecaoFace()
        FrmCadastro_Iptu.CmbSecao.Items.Clear()
        FrmCadastro_Iptu.CmbFace.Items.Clear()
    End Sub

    ''' <summary>
    ''' Neighbourhood and CEP of a street: the first of its neighbourhoods.
    ''' </summary>
    Public Sub BuscaLogradouroBairro(ByVal codigo As Integer)
        Try
            ' TOP 1 ordered by lb.codigo takes the neighbourhood entry with the lowest code when a
            ' street has several. A deleted street, or one with no entries, leaves TxtBairro and
            ' TxtCep unchanged.
            Dim da As New SqlDataAdapter("SELECT TOP 1 lb.bairro, lb.cep FROM tb_logradouro l INNER JOIN tb_logradouro_bairro lb ON lb.codigo_logradouro = l.codigo WHERE l.dt_exclusao IS NULL AND l.codigo = @codigo ORDER BY lb.codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            Dim dt As New DataTable
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                FrmCadastro_Iptu.TxtBairro.Text = dt.Rows(0)("bairro").ToString
                FrmCadastro_Iptu.TxtCep.Text = dt.Rows(0)("cep").ToString
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Function BuscaNomeCompromissario(ByVal codigo As Integer) As String
        Try
            Dim cmd As New SqlCommand("Select nome from tb_contribuinte where codigo = @codigo", conn)
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim nome As Object = cmd.ExecuteScalar
            conn.Close()
            ' A missing contributor, a NULL name and a failed query all return "".
            Return If(nome Is Nothing OrElse IsDBNull(nome), "", nome.ToString)
        Catch ex As Exception
            conn.Close()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The SINTER fields (CIB, classification, BICE and destination) are shown only while a SINTER
    ''' configuration is active.
    ''' </summary>
    Public Sub AberturaSinter()
        ' The configuration counts as active when CarregarConfiguracao returns an object; Nothing
        ' hides all eight controls in the array.
        Dim ativo As Boolean = (New dbSinterApi).CarregarConfiguracao() IsNot Nothing
        With FrmCadastro_Iptu
            For Each c As Control In New Control() {.TxtCib, .Label62, .CmbClassiImovel, .Label19, .CmbBice, .Label63, .CmbDestinacaoImovel, .Label64}
                c.Visible = ativo
            Next
            ' The CIB box is read-only whether shown or not. Its text comes only from the stored
            ' row in Carregar, and Gravar has no parameter for it.
            .TxtCib.ReadOnly = True
        End With
    End Sub

#End Region

#Region "Navegação e chave"

    ''' <summary>
    ''' Next free cadastro. A cadastro names the same property in every year, so the number is
    ''' taken over all years, not only exercicio.
    ''' </summary>
    Public Function codigoautomatico(ByVal exercicio As Integer) As String
        Try
            Dim cmd As New SqlCommand("Select isnull(max(cadastro),0) from tb_cadastro_iptu", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim maior As Double = cmd.ExecuteScalar
            conn.Close()
            ' With no rows, isnull gives 0 and the first number is 1; with 120 as the largest in
            ' any year, the proposal is 121.
            Return CStr(maior + 1)
        Catch ex As Exception
            conn.Close()
            ' A failure returns "". DuplicarImovel's CDbl cannot convert that, so a copy then ends
            ' as "Erro".
            Return ""
        End Try
    End Function

    Public Sub MovePrimeiro(ByVal exercicio As Integer)
        ' TOP 1 and the sort direction pick the neighbour: ascending for first and next,
        ' descending for last and previous. The queries that do not reference cadastro get 0.
        Navegar("select top 1 cadastro from tb_cadastro_iptu where exercicio = @exercicio order by cadastro", exercicio, 0)
    End Sub

    Public Sub moveanterior(ByVal exercicio As Integer, ByVal cadastro As Double)
        Navegar("select top 1 cadastro from tb_cadastro_iptu where exercicio = @exercicio and cadastro < @cadastro order by cadastro desc", exercicio, cadastro)
    End Sub

    Public Sub moveproximo(ByVal exercicio As Integer, ByVal cadastro As Double)
        Navegar("select top 1 cadastro from tb_cadastro_iptu where exercicio = @exercicio and cadastro > @cadastro order by cadastro", exercicio, cadastro)
    End Sub

    Public Sub MoveUltimo(ByVal exercicio As Integer)
        Navegar("select top 1 cadastro from tb_cadastro_iptu where exercicio = @exercicio order by cadastro desc", exercicio, 0)
    End Sub

    ''' <summary>
    ''' Loads the cadastro the query finds in the year; with none the screen keeps its record.
    ''' </summary>
    Private Sub Navegar(ByVal sql As String, ByVal exercicio As Integer, ByVal cadastro As Double)
        Try
            Dim cmd As New SqlCommand(sql, conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            ' @cadastro is added only when the SQL text names it, so one helper serves all four
            ' queries.
            If sql.Contains("@cadastro") Then cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achado As Object = cmd.ExecuteScalar
            conn.Close()
            ' With no neighbour, for example next on the year's last cadastro, ExecuteScalar gives
            ' Nothing and nothing is loaded. Carregar runs after conn is closed, and its adapters
            ' open and close conn themselves.
            If achado IsNot Nothing AndAlso Not IsDBNull(achado) Then Carregar(exercicio, achado)
        Catch ex As Exception
            conn.Close()
        End Try
    End Sub

    Private Function Contar(ByVal sql As String, ByVal exercicio As Integer, ByVal cadastro As Double) As Integer
        Dim cmd As New SqlCommand(sql, conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        ' This follows the same parameter rule as Navegar but catches nothing, so errors reach the
        ' caller.
        If sql.Contains("@cadastro") Then cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim n As Integer = cmd.ExecuteScalar
        conn.Close()
        Return n
    End Function

    Public Function VerificaChave(ByVal exercicio As Integer, ByVal cadastro As Double) As Integer
        ' 0 means the year has no row for this number. Gravar then inserts, and DuplicarImovel
        ' requires 0 for every target number.
        Return Contar("Select count(*) from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", exercicio, cadastro)
    End Function

    ''' <summary>
    ''' Number of properties already registered in the following year.
    ''' </summary>
    Public Function VerificaExercicioSeguinte(ByVal exercicio As Integer) As Integer
        ' The addition happens in SQL: for exercicio N, the rows counted are those of year N + 1.
        Return Contar("Select count(*) from tb_cadastro_iptu where exercicio = @exercicio + 1", exercicio, 0)
    End Function

    ''' <summary>
    ''' Number of live IPTU calculation rows of the property in the year.
    ''' </summary>
    Public Function VerificaCalculo(ByVal exercicio As Integer, ByVal cadastro As Double) As Integer
        Return Contar("Select count(*) from tb_calculo_iptu where exercicio = @exercicio and cadastro = @cadastro and data_exclusao is null", exercicio, cadastro)
    End Function

    ''' <summary>
    ''' Unpaid instalments of a register of a system; with somenteVencidos only those due by
    ''' datalimite.
    ''' </summary>
    Public Function ConsultaDebito(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date, ByVal somenteVencidos As Boolean) As Integer
        Try
            ' parcela > 0 leaves out instalment 0. The due-date filter, and so datalimite, applies
            ' only with somenteVencidos; any error counts as 0 open instalments.
            Dim cmd As New SqlCommand("Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and pagamento is null and parcela > 0" & If(somenteVencidos, " and vencimento <= @vencimento", ""), conn)
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            If somenteVencidos Then cmd.Parameters.Add("@vencimento", SqlDbType.DateTime).Value = datalimite
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim n As Integer = cmd.ExecuteScalar
            conn.Close()
            Return n
        Catch ex As Exception
            conn.Close()
            Return 0
        End Try
    End Function

#End Region

#Region "Gravação"

    ''' <summary>
    ''' Runs one statement on conn with the given parameters; "" goes as NULL.
    ''' </summary>
    Private Function Executar(ByVal sql As String, ByVal ParamArray valores() As Object) As Integer
        Dim cmd As New SqlCommand(sql, conn)
        ' valores alternates name and value: index 0 is the first parameter name, 1 its value, 2
        ' the next name, and so on. Its length must therefore be even.
        For i As Integer = 0 To valores.Length - 1 Step 2
            Dim v As Object = valores(i + 1)
            ' Nothing and blank or whitespace text become NULL. Other values, including 0, are
            ' sent as they are, and AddWithValue infers the SQL type from the .NET type.
            If v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v).Trim = "") Then v = DBNull.Value
            cmd.Parameters.AddWithValue(CStr(valores(i)), v)
        Next
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim n As Integer = cmd.ExecuteNonQuery()
        conn.Close()
        Return n
    End Function

    Private Function NumeroOuNulo(ByVal texto As String) As Object
        ' Blank numeric text becomes NULL, not 0. Any other text must convert with CDec, or the
        ' save stops with an exception.
        If texto Is Nothing OrElse texto.Trim = "" Then Return DBNull.Value
        Return CDec(texto)
    End Function

    ''' <summary>
    ''' Saves the property of the year: inserts it when new, otherwise rewrites it. Then its points
    ''' (from #pontos_iptu) and co-owners (GridItens) replace the stored ones. With
    ''' atualiza_seguinte "S" the same data also overwrites the property in the following year,
    ''' where it exists.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal inscricao As String, ByVal unidade As Integer, ByVal codigo_tipoimovel As Integer,
                      ByVal registro_cartorio As String, ByVal data_construcao As String, ByVal contribuinte As Integer, ByVal compromissario As String,
                      ByVal codigo_logradouro As Integer, ByVal numero As String, ByVal codigo_setor As Integer, ByVal complemento As String, ByVal bairro As String,
                      ByVal loteamento As String, ByVal quadra As String, ByVal lote_inscricao As String, ByVal lote_escritura As String, ByVal uf As Integer,
                      ByVal cidade As Integer, ByVal cep As String, ByVal endereco_entrega As String, ByVal numero_entrega As String, ByVal bairro_entrega As String,
                      ByVal complemento_entrega As String, ByVal uf_entrega As String, ByVal cidade_entrega As String, ByVal cep_entrega As String,
                      ByVal telefone_contato As String, ByVal desconto_valorvenal As String, ByVal desconto_iptu As String, ByVal desconto_tsu As String,
                      ByVal codigo_isencao As String, ByVal terreno As String, ByVal fracao_terreno As String, ByVal edificacao As String,
                      ByVal edificacao_unidade As String, ByVal testada_imovel As String, ByVal testada_taxa As String, ByVal topografia As String,
                      ByVal pedologia As String, ByVal frente As String, ByVal codigo_tipodeconstrucao As String, ByVal codigo_estadoconservacao As String,
                      ByVal atualiza_seguinte As String, ByVal secao As String, ByVal face As String, ByVal codigocompromissario As String, ByVal lado As String,
                      ByVal inativo As String, ByVal classiImovel As String, ByVal bice As String, ByVal dest_imovel As String)
        ' The list alternates column name and value, and each column name doubles as its parameter
        ' name, so it must match tb_cadastro_iptu exactly. Numeric boxes go through NumeroOuNulo
        ' and bice through Val, so an empty bice is stored as 0 while empty text fields become
        ' NULL in Executar.
        Dim valores As New List(Of Object) From {
            "inscricao", inscricao, "unidade", unidade, "codigo_tipoimovel", codigo_tipoimovel, "registro_cartorio", registro_cartorio,
            "data_construcao", data_construcao, "contribuinte", contribuinte,
            "compromissario", compromissario, "codigo_logradouro", codigo_logradouro, "numero", numero, "codigo_setor", codigo_setor,
            "complemento", complemento, "bairro", bairro, "loteamento", loteamento, "quadra", quadra, "lote_inscricao", lote_inscricao,
            "lote_escritura", lote_escritura, "uf", uf, "cidade", cidade, "cep", cep, "endereco_entrega", endereco_entrega,
            "numero_entrega", numero_entrega, "bairro_entrega", bairro_entrega, "complemento_entrega", complemento_entrega,
            "uf_entrega", uf_entrega, "cidade_entrega", cidade_entrega, "cep_entrega", cep_entrega, "telefone_contato", telefone_contato,
            "desconto_valorvenal", NumeroOuNulo(desconto_valorvenal), "desconto_iptu", NumeroOuNulo(desconto_iptu), "desconto_tsu", NumeroOuNulo(desconto_tsu),
            "codigo_isencao", codigo_isencao, "terreno", NumeroOuNulo(terreno), "fracao_terreno", NumeroOuNulo(fracao_terreno), "edificacao", NumeroOuNulo(edificacao),
            "edificacao_unidade", NumeroOuNulo(edificacao_unidade), "testada_imovel", NumeroOuNulo(testada_imovel), "testada_taxa", NumeroOuNulo(testada_taxa),
            "topografia", NumeroOuNulo(topografia), "pedologia", NumeroOuNulo(pedologia), "frente", NumeroOuNulo(frente),
            "codigo_tipodeconstrucao", codigo_tipodeconstrucao, "codigo_estadoconservacao", codigo_estadoconservacao, "secao", secao, "face", face,
            "codigocompromissario", codigocompromissario, "lado", lado, "inativo", inativo, "classiImovel", classiImovel, "bice", Val(bice),
            "dest_imovel", dest_imovel}
        Dim campos As New List(Of String)
        ' The even entries are the column names, in order.
        For i As Integer = 0 To valores.Count - 1 Step 2
            campos.Add(CStr(valores(i)))
        Next
        ' This produces "inscricao = @inscricao,unidade = @unidade,..." for the UPDATE.
        Dim sets As String = String.Join(",", campos.Select(Function(c) c & " = @" & c))
        Dim parametros As New List(Of Object)
        For i As Integer = 0 To valores.Count - 1 Step 2
            parametros.Add("@" & CStr(valores(i)))
            parametros.Add(valores(i + 1))
        Next
        ' exercicio and cadastro come last, so the exercicio value sits third from the end; the
        ' following-year update below depends on that position.
        parametros.AddRange(New Object() {"@exercicio", exercicio, "@cadastro", cadastro})

        If VerificaChave(exercicio, cadastro) = 0 Then
            ' "@" before the first column and ",@" between the rest yield @inscricao,@unidade,...
            ' in column order. Parameters bind by name, so one array serves both INSERT and
            ' UPDATE.
            Executar("INSERT INTO tb_cadastro_iptu (exercicio,cadastro," & String.Join(",", campos) & ") VALUES (@exercicio,@cadastro,@" & String.Join(",@", campos) & ")", parametros.ToArray)
        Else
            Executar("UPDATE tb_cadastro_iptu SET " & sets & " WHERE exercicio = @exercicio and cadastro = @cadastro", parametros.ToArray)
        End If
        If atualiza_seguinte = "S" Then
            ' parametros(Count - 3) is the value after "@exercicio", because the list ends
            ' "@exercicio", exercicio, "@cadastro", cadastro. The same UPDATE then targets the
            ' next year; if the property has no row there, it changes nothing.
            parametros(parametros.Count - 3) = exercicio + 1
            Executar("UPDATE tb_cadastro_iptu SET " & sets & " WHERE exercicio = @exercicio and cadastro = @cadastro", parametros.ToArray)
        End If

        ' Points and co-owners are replaced for the saved year only, whether the header was
        ' inserted or updated; the following year keeps its own.
        GravarPontos(exercicio, cadastro)
        ' Deleting and then inserting leaves exactly the grid's rows; the empty new row the grid
        ' keeps for typing is skipped.
        Executar("delete from tb_socios where sistema = 2 and cadastro = @cadastro and exercicio = @exercicio", "@cadastro", cadastro, "@exercicio", exercicio)
        For Each row As DataGridViewRow In FrmCadastro_Iptu.GridItens.Rows
            If Not row.IsNewRow Then
                Executar("INSERT INTO tb_socios (sistema,cadastro,contribuinte,exercicio) values (2,@cadastro,@contribuinte,@exercicio)",
                         "@cadastro", cadastro, "@contribuinte", row.Cells("contribuinte").Value, "@exercicio", exercicio)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces the stored points of the property with those of #pontos_iptu.
    ''' </summary>
    Private Sub GravarPontos(ByVal exercicio As Integer, ByVal cadastro As Double)
        ' Stored points are deleted through conn before the insert runs on conn_temp, because
        ' #pontos_iptu exists only in the conn_temp session.
        DeletaPontosIptu(exercicio, cadastro)
        ' DISTINCT writes a point/sub-point pair once even if #pontos_iptu holds it twice.
        Dim cmd As New SqlCommand("INSERT INTO tb_cadastro_iptu_pontos (exercicio,cadastro,ponto,subponto) SELECT DISTINCT @exercicio,@cadastro,ponto,subponto FROM #pontos_iptu", conn_temp)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        ' If conn_temp was closed, CriarTempPontos opens it with an empty #pontos_iptu, so the
        ' property ends up with no points.
        If conn_temp.State = ConnectionState.Closed Then CriarTempPontos()
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Copies the property and its points, as they stand, into the change history.
    ''' </summary>
    Public Sub GravarTabelaAlteracao(ByVal exercicio As Integer, ByVal cadastro As Double)
        ' The history row copies tb_cadastro_iptu as it stands at the time of the call, stamped
        ' with GETDATE and the current user. Called before Gravar it keeps the previous values;
        ' called after, the new ones.
        Executar("INSERT INTO tb_cadastro_iptu_alteracoes(exercicio,cadastro,inscricao,unidade,codigo_tipoimovel,registro_cartorio,data_construcao,contribuinte,compromissario,codigo_logradouro,numero,codigo_setor,complemento,bairro,loteamento,quadra,lote_inscricao,lote_escritura,uf,cidade,cep,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,telefone_contato,desconto_valorvenal,desconto_iptu,desconto_tsu,codigo_isencao,terreno,fracao_terreno,edificacao,edificacao_unidade,testada_imovel,testada_taxa,topografia,pedologia,frente,codigo_tipodeconstrucao,codigo_estadoconservacao,cod_contrib_compromissario,valor_venal_predial,valor_venal_territorial,data_cadastramento,usuario,secao,face,codigocompromissario,inativo) " &
                 "SELECT exercicio,cadastro,inscricao,unidade,codigo_tipoimovel,registro_cartorio,data_construcao,contribuinte,compromissario,codigo_logradouro,numero,codigo_setor,complemento,bairro,loteamento,quadra,lote_inscricao,lote_escritura,uf,cidade,cep,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,telefone_contato,desconto_valorvenal,desconto_iptu,desconto_tsu,codigo_isencao,terreno,fracao_terreno,edificacao,edificacao_unidade,testada_imovel,testada_taxa,topografia,pedologia,frente,codigo_tipodeconstrucao,codigo_estadoconservacao,cod_contrib_compromissario,valor_venal_predial,valor_venal_territorial,GETDATE(),@usuario,secao,face,codigocompromissario,inativo FROM tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro",
                 "@usuario", WkCodUsuario, "@exercicio", exercicio, "@cadastro", cadastro)
        Executar("INSERT INTO tb_cadastro_iptu_pontos_alteracoes(exercicio,cadastro,ponto,subponto,data_alteracao) SELECT exercicio,cadastro,ponto,subponto,GETDATE() FROM tb_cadastro_iptu_pontos where exercicio = @exercicio and cadastro = @cadastro",
                 "@exercicio", exercicio, "@cadastro", cadastro)
    End Sub

    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal cadastro As Double)
        ' Points and links are left alone here; DeletaPontosIptu and DeletaRegistroVinculos handle
        ' those.
        Executar("delete from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", "@exercicio", exercicio, "@cadastro", cadastro)
        Executar("delete from tb_socios where sistema = 2 and cadastro = @cadastro and exercicio = @exercicio", "@cadastro", cadastro, "@exercicio", exercicio)
    End Sub

    Public Sub DeletaPontosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Executar("delete from tb_cadastro_iptu_pontos where exercicio = @exercicio and cadastro = @cadastro", "@exercicio", exercicio, "@cadastro", cadastro)
    End Sub

    ''' <summary>
    ''' Ends the live links of the property (either side of the link).
    ''' </summary>
    Public Sub DeletaRegistroVinculos(ByVal cadastro As Double)
        ' Links are closed by filling data_exclusao and the user, not deleted, and only those
        ' still open. The property is matched as either the origin or the linked side.
        Executar("update tb_vinculo_cadastros set data_exclusao = @data_exclusao,usuario_exclusao = @usuario_exclusao where ((sistema_origem = 2 and cadastro_origem = @cadastro) or (sistema_vinculado = 2 and cadastro_vinculado = @cadastro)) and data_exclusao is null",
                 "@data_exclusao", Now, "@usuario_exclusao", WkCodUsuario, "@cadastro", cadastro)
    End Sub

    ''' <summary>
    ''' Writes each water connection of GridVinculo as a link 2 (IPTU) → 1 (water).
    ''' </summary>
    Public Sub GravarVinculos(ByVal cadastro As Double)
        For Each row As DataGridViewRow In FrmCadastro_Iptu.GridVinculo.Rows
            If Not row.IsNewRow Then
                ' Every grid row except the new-row placeholder becomes a new link row; existing
                ' links are not looked up here.
                Executar("INSERT INTO tb_vinculo_cadastros(sistema_origem,cadastro_origem,sistema_vinculado,cadastro_vinculado,usuario,data_inclusao) values (2,@cadastro_origem,1,@cadastro_vinculado,@usuario,@data_inclusao)",
                         "@cadastro_origem", cadastro, "@cadastro_vinculado", CDbl(row.Cells("cadastro").Value), "@usuario", WkCodUsuario, "@data_inclusao", Now)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the property of exercicio_origem into exercicio_destino as quantidade new cadastros
    ''' (at least one): from novo_cadastro, or the next free number when it is 0, stepping by
    ''' incremento (1 when empty). Points come along; the CIB does not. Returns the last new
    ''' cadastro, or "Erro" when a target number is taken or the copy fails.
    ''' </summary>
    Public Function DuplicarImovel(ByVal exercicio_origem As Integer, ByVal exercicio_destino As Integer, ByVal cadastro As Double, ByVal novo_cadastro As String,
                                   ByVal quantidade As String, ByVal incremento As String) As String
        Try
            ' quantidade and incremento are read with Val, so empty or non-numeric text gives 0,
            ' which Math.Max raises to 1. Quantity "3" with an empty increment makes three copies
            ' at consecutive numbers.
            Dim qtd As Integer = Math.Max(1, CInt(Val(quantidade)))
            Dim passo As Double = Math.Max(1, Val(incremento))
            Dim primeiro As Double = Val(novo_cadastro)
            ' Without a starting number, the next free cadastro over all years is used.
            If primeiro = 0 Then primeiro = CDbl(codigoautomatico(exercicio_destino))
            ' The source must exist in exercicio_origem, and every target number is checked before
            ' any insert, so a taken number stops the copy before anything is written. With
            ' primeiro 500, qtd 3 and passo 10, the numbers 500, 510 and 520 are checked.
            If VerificaChave(exercicio_origem, cadastro) = 0 Then Return "Erro"
            For i As Integer = 0 To qtd - 1
                If VerificaChave(exercicio_destino, primeiro + i * passo) > 0 Then Return "Erro"
            Next
            ' The same column list serves the INSERT and the SELECT. cib, valor_venal_predial and
            ' valor_venal_territorial are not in it, so the copies start without them.
            Const colunas As String = "inscricao,unidade,codigo_tipoimovel,registro_cartorio,data_construcao,contribuinte,compromissario,codigo_logradouro,numero,codigo_setor,complemento,bairro,loteamento,quadra,lote_inscricao,lote_escritura,uf,cidade,cep,endereco_entrega,numero_entrega,bairro_entrega,complemento_entrega,uf_entrega,cidade_entrega,cep_entrega,telefone_contato,desconto_valorvenal,desconto_iptu,desconto_tsu,codigo_isencao,terreno,fracao_terreno,edificacao,edificacao_unidade,testada_imovel,testada_taxa,topografia,pedologia,frente,codigo_tipodeconstrucao,codigo_estadoconservacao,cod_contrib_compromissario,secao,face,codigocompromissario,lado,inativo,classiImovel,bice,dest_imovel"
            Dim novo As Double = 0
            For i As Integer = 0 To qtd - 1
                novo = primeiro + i * passo
                ' Each copy is a separate statement, so a failure midway keeps the copies already
                ' written and still returns "Erro".
                Executar("INSERT INTO tb_cadastro_iptu (exercicio,cadastro," & colunas & ") SELECT @destino,@novo," & colunas & " FROM tb_cadastro_iptu where exercicio = @origem and cadastro = @cadastro",
                         "@destino", exercicio_destino, "@novo", novo, "@origem", exercicio_origem, "@cadastro", cadastro)
                Executar("INSERT INTO tb_cadastro_iptu_pontos (exercicio,cadastro,ponto,subponto) SELECT @destino,@novo,ponto,subponto FROM tb_cadastro_iptu_pontos where exercicio = @origem and cadastro = @cadastro",
                         "@destino", exercicio_destino, "@novo", novo, "@origem", exercicio_origem, "@cadastro", cadastro)
            Next
            ' The last number written is returned, for example 520 in the case above.
            Return CStr(novo)
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function

#End Region

#Region "Carga e limpeza"

    ''' <summary>
    ''' Shows the property of the year with its points, co-owners and links. A year other than the
    ''' one on screen reloads the year's sector, construction and conservation lists first.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim da As New SqlDataAdapter("select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Dim dt As New DataTable
        da.Fill(dt)
        ' An unknown year or cadastro leaves the screen, including the year box, unchanged.
        If dt.Rows.Count = 0 Then Exit Sub
        Dim r As DataRow = dt.Rows(0)
        With FrmCadastro_Iptu
            ' The year box is compared before limpar runs, and limpar does not touch it, so the
            ' year lists reload only when the year changes.
            If .TxtExercicio.Text <> CStr(exercicio) Then
                .TxtExercicio.Text = CStr(exercicio)
                AlimentaSetorIptu(exercicio)
                AlimentaTipo_Construcao(exercicio)
                AlimentaEstadoConservacao(exercicio)
            End If
            ' An empty argument clears the boxes and the temporary points without proposing the
            ' company's state, city and CEP.
            limpar("")
            .TxtCadastro.Text = r("cadastro").ToString
            .TxtInscricao.Text = r("inscricao").ToString
            .TxtUnidade.Text = r("unidade").ToString
            .CmbCodigo_TipoImovel.SelectedValue = r("codigo_tipoimovel")
            .TxtRegistro_Cartorio.Text = r("registro_cartorio").ToString
            .TxtData_Construcao.Text = r("data_construcao").ToString
            .TxtContribuinte.Text = r("contribuinte").ToString
            .CmbContribuinte.SelectedValue = r("contribuinte")
            .TxtCompromissario.Text = r("compromissario").ToString
            .TxtCodigoCompromissario.Text = r("codigocompromissario").ToString
            ' The street is set first: choosing it refills section and face and proposes the
            ' street's neighbourhood and CEP, which the stored values below then replace.
            .TxtCod_Logradouro.Text = r("codigo_logradouro").ToString
            .CmbLogradouro.SelectedValue = r("codigo_logradouro")
            .TxtNumero.Text = r("numero").ToString
            .CmbCodigo_Setor.SelectedValue = r("codigo_setor")
            .TxtComplemento.Text = r("complemento").ToString
            .TxtBairro.Text = r("bairro").ToString
            .TxtLoteamento.Text = r("loteamento").ToString
            .TxtQuadra.Text = r("quadra").ToString
            .TxtLote_Inscricao.Text = r("lote_inscricao").ToString
            .TxtLote_Escritura.Text = r("lote_escritura").ToString
            .CmbUf.SelectedValue = r("uf")
            ' The city list is reloaded for the stored state before the city is selected, because
            ' it holds one state's cities at a time.
            AlimentaCidade(Val(r("uf").ToString))
            .CmbCidade.SelectedValue = r("cidade")
            .TxtCep.Text = r("cep").ToString
            .TxtEndereco_Entrega.Text = r("endereco_entrega").ToString
            .TxtNumero_Entrega.Text = r("numero_entrega").ToString
            .TxtBairroEntrega.Text = r("bairro_entrega").ToString
            .TxtComplementoEntrega.Text = r("complemento_entrega").ToString
            ' The delivery state and city are set only when a delivery state is stored; otherwise
            ' the cleared combos stay empty.
            If Not IsDBNull(r("uf_entrega")) Then
                .CmbUfEntrega.SelectedValue = r("uf_entrega")
                AlimentaCidadeEntrega(Val(r("uf_entrega").ToString))
                .CmbCidadeEntrega.SelectedValue = r("cidade_entrega")
            End If
            .TxtCepEntrega.Text = r("cep_entrega").ToString
            .TxtTel_Contato.Text = r("telefone_contato").ToString
            .TxtDesconto_ValorVenal.Text = Texto(r("desconto_valorvenal"))
            .TxtDesconto_Iptu.Text = Texto(r("desconto_iptu"))
            .TxtDesconto_Tsu.Text = Texto(r("desconto_tsu"))
            If Not IsDBNull(r("codigo_isencao")) Then .CmbCodigo_Isencao.SelectedValue = r("codigo_isencao")
            .TxtTerreno.Text = Texto(r("terreno"))
            .TxtFracao_Terreno.Text = Texto(r("fracao_terreno"))
            .TxtEdificacao.Text = Texto(r("edificacao"))
            .TxtEdificacao_Unidade.Text = Texto(r("edificacao_unidade"))
            .TxtTestada_Imovel.Text = Texto(r("testada_imovel"))
            .TxtTestada_Taxa.Text = Texto(r("testada_taxa"))
            .TxtTopografia.Text = Texto(r("topografia"))
            .TxtPedologia.Text = Texto(r("pedologia"))
            .TxtFrente.Text = Texto(r("frente"))
            If Not IsDBNull(r("codigo_tipodeconstrucao")) Then .CmbCodigo_TipodeConstrucao.SelectedValue = r("codigo_tipodeconstrucao")
            If Not IsDBNull(r("codigo_estadoconservacao")) Then .CmbCodigo_EstadoConservacao.SelectedValue = r("codigo_estadoconservacao")
            ' These five combos hold plain text items. FindStringExact returns -1, meaning no
            ' selection, for a stored value that is not in the list.
            .CmbSecao.SelectedIndex = .CmbSecao.FindStringExact(r("secao").ToString)
            .CmbFace.SelectedIndex = .CmbFace.FindStringExact(r("face").ToString)
            .CmbLado.SelectedIndex = .CmbLado.FindStringExact(r("lado").ToString)
            .ChInativo.Checked = (r("inativo").ToString = "S")
            .CmbClassiImovel.SelectedIndex = .CmbClassiImovel.FindStringExact(r("classiImovel").ToString)
            ' bice is stored as the list index, and NULL selects the first item.
            .CmbBice.SelectedIndex = If(IsDBNull(r("bice")), 0, CInt(r("bice")))
            .CmbDestinacaoImovel.SelectedIndex = .CmbDestinacaoImovel.FindStringExact(r("dest_imovel").ToString)
            .TxtCib.Text = r("cib").ToString
            .txtValorReferência.Text = Texto(r("valor_referencia"))
            .TxtVlrVenalPredial.Text = Texto(r("valor_venal_predial"))
            .TxtVlrVenalTerritorial.Text = Texto(r("valor_venal_territorial"))
            ' The total is recomputed, not read: each value becomes text, commas turn into dots so
            ' that Val reads the decimals, and the two are summed. Thus "1200,50" and "800,25"
            ' give 2000.75, shown with two decimals.
            .TxtVenalTotal.Text = FormatNumber(Val(r("valor_venal_predial").ToString.Replace(",", ".")) + Val(r("valor_venal_territorial").ToString.Replace(",", ".")), 2)
        End With
        ' Points load after the header because CarregaPontos reads the construction-type combo set
        ' above.
        CarregaPontos(exercicio, cadastro)
        CarregaSocios(exercicio, cadastro)
        CarregaVinculos(cadastro)
    End Sub

    ''' <summary>
    ''' A stored number as the two-decimal text the value boxes keep.
    ''' </summary>
    Private Function Texto(ByVal valor As Object) As String
        ' NULL gives an empty box rather than a zero.
        Return If(IsDBNull(valor), "", FormatNumber(valor, 2))
    End Function

    Private Sub CarregaSocios(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim da As New SqlDataAdapter("select s.contribuinte,c.nome from tb_socios s left join tb_contribuinte c on c.codigo = s.contribuinte where s.sistema = 2 and s.cadastro = @cadastro and s.exercicio = @exercicio", conn)
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Dim dt As New DataTable
        da.Fill(dt)
        FrmCadastro_Iptu.GridItens.Rows.Clear()
        For Each r As DataRow In dt.Rows
            ' A contributor missing from tb_contribuinte shows with an empty name.
            AdicionaSocios(r("contribuinte"), r("nome").ToString)
        Next
    End Sub

    Private Sub CarregaVinculos(ByVal cadastro As Double)
        Dim da As New SqlDataAdapter("select v.sistema_origem,v.cadastro_origem,v.cadastro_vinculado from tb_vinculo_cadastros v where ((v.sistema_origem = 2 and v.cadastro_origem = @cadastro and v.sistema_vinculado = 1) or (v.sistema_vinculado = 2 and v.cadastro_vinculado = @cadastro and v.sistema_origem = 1)) and v.data_exclusao is null order by v.id", conn)
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Dim dt As New DataTable
        da.Fill(dt)
        FrmCadastro_Iptu.GridVinculo.Rows.Clear()
        For Each r As DataRow In dt.Rows
            ' A link may have been written from either side; the water connection is whichever end
            ' is not system 2.
            Dim ligacao As Double = If(CInt(r("sistema_origem")) = 2, CDbl(r("cadastro_vinculado")), CDbl(r("cadastro_origem")))
            AdicionaItem(ligacao, EnderecoLigacao(ligacao))
        Next
    End Sub

    Private Function EnderecoLigacao(ByVal cadastro As Double) As String
        Dim da As New SqlDataAdapter("SELECT a.cod_logradouro, l.nome AS rua, a.numero FROM tb_cadlig_agua a LEFT JOIN tb_logradouro l ON l.codigo = a.cod_logradouro WHERE a.cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Dim dt As New DataTable
        da.Fill(dt)
        If dt.Rows.Count = 0 Then Return ""
        Dim r As DataRow = dt.Rows(0)
        ' This builds "code-street, number", dropping the street part or the number when NULL.
        ' Code 15, street "Rua A" and number 30 give "15-Rua A, 30"; an unknown connection gives
        ' "".
        Return r("cod_logradouro").ToString & If(IsDBNull(r("rua")), "", "-" & r("rua").ToString) & If(IsDBNull(r("numero")), "", ", " & r("numero").ToString)
    End Function

    ''' <summary>
    ''' Shows the owner and address of the water connection typed in TxtCadastroImobiliario, ready
    ''' to be linked.
    ''' </summary>
    Public Sub CarregarCadImobiliario(ByVal cadastro As Double)
        LimparImobiliario()
        Dim da As New SqlDataAdapter("SELECT a.contribuinte, c.nome FROM tb_cadlig_agua a LEFT JOIN tb_contribuinte c ON c.codigo = a.contribuinte WHERE a.cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Dim dt As New DataTable
        da.Fill(dt)
        If dt.Rows.Count = 0 Then
            ' After the message, the three boxes stay empty because LimparImobiliario ran first.
            MsgBox("Ligação não encontrada!")
            Exit Sub
        End If
        FrmCadastro_Iptu.TxtContriImob.Text = dt.Rows(0)("contribuinte").ToString
        FrmCadastro_Iptu.TxtNomeImob.Text = dt.Rows(0)("nome").ToString
        FrmCadastro_Iptu.TxtEndImob.Text = EnderecoLigacao(cadastro)
    End Sub

    Public Sub LimparImobiliario()
        FrmCadastro_Iptu.TxtContriImob.Text = ""
        FrmCadastro_Iptu.TxtNomeImob.Text = ""
        FrmCadastro_Iptu.TxtEndImob.Text = ""
    End Sub

    Public Sub AdicionaItem(ByVal cadastro As Double, ByVal endereco As String)
        FrmCadastro_Iptu.GridVinculo.Rows.Add(cadastro, endereco)
    End Sub

    Public Sub AdicionaSocios(ByVal codigo As Integer, ByVal nome As String)
        FrmCadastro_Iptu.GridItens.Rows.Add(codigo, nome)
    End Sub

    ''' <summary>
    ''' "Erro" when the contributor is already among the co-owners, "" otherwise.
    ''' </summary>
    Public Function VerificaContribuinte(ByVal contribuinte As Integer) As String
        For Each row As DataGridViewRow In FrmCadastro_Iptu.GridItens.Rows
            ' Val of the cell joined with "" turns an empty or Nothing cell into 0, so the
            ' comparison is numeric.
            If Not row.IsNewRow AndAlso Val(row.Cells("contribuinte").Value & "") = contribuinte Then Return "Erro"
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Clears the screen but the year. With novo "S" and a single-CEP municipality the company's
    ''' state, city and CEP are proposed.
    ''' </summary>
    Public Sub limpar(ByVal novo As String)
        With FrmCadastro_Iptu
            ' TxtCadastro becomes editable again, whatever state it was left in.
            .TxtCadastro.Enabled = True
            For Each t As TextBox In New TextBox() {.TxtCadastro, .TxtInscricao, .TxtUnidade, .TxtRegistro_Cartorio, .TxtData_Construcao, .TxtContribuinte,
                    .TxtCompromissario, .TxtCodigoCompromissario, .TxtCod_Logradouro, .TxtNumero, .TxtComplemento, .TxtBairro, .TxtLoteamento, .TxtQuadra,
                    .TxtLote_Inscricao, .TxtLote_Escritura, .TxtEndereco_Entrega, .TxtNumero_Entrega, .TxtBairroEntrega, .TxtComplementoEntrega,
                    .TxtTel_Contato, .TxtDesconto_ValorVenal, .TxtDesconto_Iptu, .TxtDesconto_Tsu, .TxtTerreno, .TxtFracao_Terreno, .TxtEdificacao,
                    .TxtEdificacao_Unidade, .TxtTestada_Imovel, .TxtTestada_Taxa, .TxtTopografia, .TxtPedologia, .TxtFrente, .TxtCib, .txtValorReferência,
                    .TxtVlrVenalPredial, .TxtVlrVenalTerritorial, .TxtVenalTotal, .TxtSocio, .TxtCadastroImobiliario}
                t.Text = ""
            Next
            ' -1 matches no code, so the two bound combos end unselected.
            .CmbContribuinte.SelectedValue = -1
            .CmbLogradouro.SelectedValue = -1
            ' The section and face lists belonged to the previous street, so they are emptied.
            LimpaSecaoFace()
            For Each c As ComboBox In New ComboBox() {.CmbCodigo_TipoImovel, .CmbCodigo_Setor, .CmbCodigo_Isencao, .CmbCodigo_TipodeConstrucao,
                    .CmbCodigo_EstadoConservacao, .CmbUfEntrega, .CmbCidadeEntrega, .CmbLado, .CmbClassiImovel, .CmbDestinacaoImovel, .CmbSocio}
                c.SelectedIndex = -1
            Next
            ' bice starts at its first item, as Carregar also does for NULL.
            .CmbBice.SelectedIndex = 0
            .ChInativo.Checked = False
            .TxtCepEntrega.Text = ""
            ' Only a new record in a single-CEP municipality gets the company's state, city and
            ' CEP; every other case clears them.
            If WkCep_Unico = "Sim" And novo = "S" Then
                .CmbUf.SelectedValue = CInt(Val(WkUF_Empresa))
                .CmbCidade.SelectedValue = CInt(Val(WkCidade_Empresa))
                .TxtCep.Text = WkCep_Empresa
            Else
                .CmbUf.SelectedIndex = -1
                .CmbCidade.SelectedIndex = -1
                .TxtCep.Text = ""
            End If
            .GridItens.Rows.Clear()
            .GridVinculo.Rows.Clear()
            LimparImobiliario()
        End With
        ' LimparPontos empties #pontos_iptu only while conn_temp is open, and it resets the
        ' sub-point grid and the total.
        LimparPontos()
    End Sub

#End Region

#Region "Pontos da construção"

    ''' <summary>
    ''' Opens conn_temp for the life of the screen and creates #pontos_iptu there (or empties it),
    ''' then lists the points.
    ''' </summary>
    Public Sub CriarTempPontos()
        ' conn_temp is left open so that the temporary table, which lives only in that session,
        ' survives between calls.
        If conn_temp.State = ConnectionState.Closed Then conn_temp.Open()
        Try
            ' CREATE throws a SqlException when the table already exists in the session; the table
            ' is then emptied instead, so each call starts with no points.
            Dim cmd As New SqlCommand("CREATE TABLE #pontos_iptu (ponto int, subponto int)", conn_temp)
            cmd.ExecuteNonQuery()
        Catch ex As SqlException
            Dim cmd As New SqlCommand("DELETE FROM #pontos_iptu", conn_temp)
            cmd.ExecuteNonQuery()
        End Try
        ' The point list is read on conn and rebuilt on every call.
        Dim da As New SqlDataAdapter("select codigo,descricao from tb_pontos_iptu order by codigo", conn)
        Dim dt As New DataTable
        da.Fill(dt)
        FrmCadastro_Iptu.ListaPontos.Items.Clear()
        For Each r As DataRow In dt.Rows
            FrmCadastro_Iptu.ListaPontos.Items.Add(New MeuItemData(r("codigo").ToString & " - " & r("descricao").ToString, CInt(r("codigo"))))
        Next
    End Sub

    Private Function Temp(ByVal sql As String, ByVal ponto As Integer, ByVal subponto As Integer) As Integer
        ' Reopening conn_temp through CriarTempPontos recreates the table empty, so ticks made
        ' before the connection closed are lost.
        If conn_temp.State = ConnectionState.Closed Then CriarTempPontos()
        Dim cmd As New SqlCommand(sql, conn_temp)
        cmd.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
        cmd.Parameters.Add("@subponto", SqlDbType.Int).Value = subponto
        Return cmd.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Marks a sub-point for the property on screen (kept in #pontos_iptu until saved).
    ''' </summary>
    Public Sub InserirPontos(ByVal ponto As Integer, ByVal subponto As Integer)
        ' Deleting first keeps each pair in the table once, even when it is ticked again.
        Temp("DELETE FROM #pontos_iptu WHERE ponto = @ponto and subponto = @subponto", ponto, subponto)
        Temp("INSERT INTO #pontos_iptu (ponto,subponto) VALUES (@ponto,@subponto)", ponto, subponto)
    End Sub

    Public Sub DeletaPontos(ByVal ponto As Integer, ByVal subponto As Integer)
        Temp("DELETE FROM #pontos_iptu WHERE ponto = @ponto and subponto = @subponto", ponto, subponto)
    End Sub

    Private Sub LimparPontos()
        If conn_temp.State <> ConnectionState.Closed Then
            Dim cmd As New SqlCommand("DELETE FROM #pontos_iptu", conn_temp)
            cmd.ExecuteNonQuery()
        End If
        FrmCadastro_Iptu.DtGridSubPontos.Rows.Clear()
        FrmCadastro_Iptu.TxtPontos.Text = "0"
    End Sub

    ''' <summary>
    ''' Copies the stored points of the property into #pontos_iptu, totals their weights into
    ''' TxtPontos and shows the sub-points of the point chosen in the list.
    ''' </summary>
    Private Sub CarregaPontos(ByVal exercicio As Integer, ByVal cadastro As Double)
        ' The temporary points are replaced by the property's stored ones before the total is
        ' read.
        LimparPontos()
        Dim da As New SqlDataAdapter("select p.ponto,p.subponto from tb_cadastro_iptu_pontos p where p.exercicio = @exercicio and p.cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Dim dt As New DataTable
        da.Fill(dt)
        For Each r As DataRow In dt.Rows
            InserirPontos(CInt(r("ponto")), CInt(r("subponto")))
        Next
        ' The sum counts sub-points valid for the stored construction type or for any type (0);
        ' weights 3 and 5 give 8. It reads tb_cadastro_iptu_pontos, not #pontos_iptu, so unsaved
        ' ticks are not included.
        Dim cmd As New SqlCommand("select isnull(sum(s.peso),0) from tb_cadastro_iptu_pontos p inner join tb_cadastro_iptu i on i.exercicio = p.exercicio and i.cadastro = p.cadastro inner join tb_subpontos_iptu s on s.codigo_ponto = p.ponto and s.codigo_subponto = p.subponto and (s.tipo_construcao = 0 or s.tipo_construcao = i.codigo_tipodeconstrucao) where p.exercicio = @exercicio and p.cadastro = @cadastro", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' CInt rounds a fractional total to a whole number.
        FrmCadastro_Iptu.TxtPontos.Text = CInt(cmd.ExecuteScalar).ToString
        conn.Close()
        Dim item = TryCast(FrmCadastro_Iptu.ListaPontos.SelectedItem, MeuItemData)
        ' This runs only when a point is selected in the list; an empty construction type is
        ' passed as 0.
        If item IsNot Nothing Then AlimentaListaSubPontos(item.Valor, Val(FrmCadastro_Iptu.CmbCodigo_TipodeConstrucao.SelectedValue & ""))
    End Sub

    ''' <summary>
    ''' Number of sub-points bound to a construction type. While there are none, every sub-point
    ''' serves any type.
    ''' </summary>
    Public Function verifica_tipoconstru_sub_ponto() As Integer
        ' Any sub-point with a tipo_construcao other than 0 makes AlimentaListaSubPontos filter by
        ' type.
        Dim cmd As New SqlCommand("select count(*) from tb_subpontos_iptu where tipo_construcao <> 0", conn)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim n As Integer = cmd.ExecuteScalar
        conn.Close()
        Return n
    End Function

    ''' <summary>
    ''' Lists the sub-points of a point in DtGridSubPontos (Check, Peso, Ponto, Codigo, Descricao),
    ''' those of the property ticked. Sub-points bound to construction types are limited to the
    ''' property's type.
    ''' </summary>
    Public Sub AlimentaListaSubPontos(ByVal ponto As Integer, ByVal tipo_construcao As Integer)
        Dim sql As String = "select codigo_subponto,descricao,peso from tb_subpontos_iptu where codigo_ponto = @ponto"
        ' Type 0 marks a sub-point that is valid for every construction type.
        If verifica_tipoconstru_sub_ponto() > 0 Then sql &= " and (tipo_construcao = 0 or tipo_construcao = @tipo)"
        Dim da As New SqlDataAdapter(sql & " order by codigo_subponto", conn)
        da.SelectCommand.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
        If sql.Contains("@tipo") Then da.SelectCommand.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo_construcao
        Dim dt As New DataTable
        da.Fill(dt)
        Dim marcados As New List(Of Integer)
        ' Ticks come from #pontos_iptu, so marks not yet saved still show as ticked.
        If conn_temp.State = ConnectionState.Closed Then CriarTempPontos()
        Using cmd As New SqlCommand("select subponto from #pontos_iptu where ponto = @ponto", conn_temp)
            cmd.Parameters.Add("@ponto", SqlDbType.Int).Value = ponto
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    marcados.Add(rd.GetInt32(0))
                End While
            End Using
        End Using
        With FrmCadastro_Iptu.DtGridSubPontos
            .Rows.Clear()
            For Each r As DataRow In dt.Rows
                ' A NULL weight shows as 0.
                .Rows.Add(marcados.Contains(CInt(r("codigo_subponto"))), If(IsDBNull(r("peso")), 0, r("peso")), ponto, r("codigo_subponto"), r("descricao").ToString)
            Next
        End With
    End Sub

    ''' <summary>
    ''' The sub-points of one point are alternatives: warns when more than one is ticked.
    ''' </summary>
    Public Sub VerificarSubPontos()
        Dim marcados As Integer = 0
        For Each row As DataGridViewRow In FrmCadastro_Iptu.DtGridSubPontos.Rows
            ' An empty check cell counts as unticked.
            If CBool(If(row.Cells("Check").Value, False)) Then marcados += 1
        Next
        ' The warning changes nothing; the ticks stay as they are.
        If marcados > 1 Then MsgBox("Mais de um sub ponto marcado para o ponto anterior!", MsgBoxStyle.Exclamation)
    End Sub

#End Region

#Region "Consulta"

    ''' <summary>
    ''' Search grid of the year's properties, with the owner's name and the street.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal exercicio As Integer)
        Try
            Dim da As New SqlDataAdapter("SELECT i.cadastro,i.inscricao,i.unidade,i.contribuinte,c.nome,i.codigo_logradouro,l.nome AS endereco,i.numero,i.complemento,i.bairro,i.quadra,i.lote_inscricao " &
                                         "FROM tb_cadastro_iptu i LEFT JOIN tb_contribuinte c ON c.codigo = i.contribuinte LEFT JOIN tb_logradouro l ON l.codigo = i.codigo_logradouro " &
                                         "WHERE i.exercicio = @exercicio ORDER BY i.cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            da.Fill(ds)
            ' DataMember is the first table's name, which Fill names "Table" by default.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            ' With the find text cleared on close and auto width off, the fixed widths set below
            ' stay in effect.
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False
            Dim titulos() As String = {"Cadastro", "Inscrição", "Unid.", "Contribuinte", "Nome", "Logr.", "Descrição Logradouro", "N.º", "Complemento", "Bairro", "Quadra", "Lote"}
            Dim larguras() As Integer = {60, 110, 40, 70, 200, 50, 200, 50, 80, 100, 60, 60}
            ' Captions and widths apply by position, so they must follow the order of the SELECT's
            ' twelve columns.
            For i As Integer = 0 To titulos.Length - 1
                grid1.Columns(i).Caption = titulos(i)
                grid1.Columns(i).Width = larguras(i)
                grid1.Columns(i).OptionsColumn.AllowEdit = False
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

End Class
