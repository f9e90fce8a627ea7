' Shares the work of the single-register certificate screens: filling lists, finding controls by
' name on the subclass's form, clearing it, numbering per year and fetching a register's data.
' BuscaDados chooses a lookup by system code. Each lookup runs through Registro, which first
' clears the register boxes, then writes through Poe, which ignores names the current form does
' not have. Escalar and Linha run every query on the shared conn. The fee-slip methods at the end
' only hand their calls to a new dbFiscalAlvara.
Imports System.Data.SqlClient

''' <summary>
''' What the single-register certificate screens (FrmCertidao, FrmCertidaoNegativa,
''' FrmCertidaoValorVenal) share: their lists, the lookup of a register's data into the screen's
''' boxes by name (a box the screen lacks is skipped), the clearing of the screen, the number per
''' year and the certificate's fee slip (a sundry-revenue guide, as the licences raise it). Each
''' data class names its screen's default instance and its own table.
''' </summary>
Public MustInherit Class dbCertidaoComum

    ''' <summary>
    ''' Controls.Find searches this form for every box, so one subclass serves exactly one form.
    ''' </summary>
    Protected MustOverride ReadOnly Property Tela As Form
    ''' <summary>
    ''' This name is pasted into the numbering SQL as text, not passed as a parameter.
    ''' </summary>
    Protected MustOverride ReadOnly Property Tabela As String

    ''' <summary>
    ''' The boxes a register lookup fills. LimparDados and Registro blank them before each lookup.
    ''' </summary>
    Private Shared ReadOnly Dados() As String = {"TxtContribuinte", "TxtNomeContribuinte", "TxtEnderecoImovel", "TxtNumero", "TxtBairro", "TxtCep", "TxtCidade", "TxtUf", "TxtLocalizacao", "TxtInscricao_Municipal", "TxtRegistro_Cartorio", "TxtDataAbertura", "TxtDadosAdicionais", "TxtQuadra", "TxtLote", "TxtCompromissario", "TxtCnpj", "TxtInscrEstadual"}
    ''' <summary>
    ''' Money boxes. LimparDados resets them to "0,00" instead of "".
    ''' </summary>
    Private Shared ReadOnly Valores() As String = {"TxtValorVTerritorial", "TxtValorVPredial", "TxtValorVenalTotal", "TxtTerreno", "TxtEdificacao", "TxtTestadaPrincipal"}
    ''' <summary>
    ''' The request's own fields. Only Limpar clears them, so a new register lookup keeps what the
    ''' user typed for the request.
    ''' </summary>
    Private Shared ReadOnly Pedido() As String = {"TxtId", "TxtTipo", "TxtNr_Certidao", "TxtCod_Contrib_Requerente", "TxtFinalidade", "TxtCadastro", "TxtNumero_Protocolo", "TxtProtocolo", "txtObservacao", "txtCorpoTexto", "TxtCodigo_Mensagem"}

    ''' <summary>The screen's control of this name, Nothing when it has none.</summary>
    Protected Function Ctl(ByVal nome As String) As Control
        ' The search goes into child containers, so boxes on panels or tabs are found. With two
        ' controls of one name, the first found is used.
        Dim achados() As Control = Tela.Controls.Find(nome, True)
        If achados.Length = 0 Then Return Nothing
        Return achados(0)
    End Function

    Protected Sub Poe(ByVal nome As String, ByVal valor As Object)
        Dim c As Control = Ctl(nome)
        If c Is Nothing Then Exit Sub
        ' Null and DBNull both become "", so database rows can be passed in directly.
        If valor Is Nothing OrElse IsDBNull(valor) Then c.Text = "" Else c.Text = valor.ToString
    End Sub

    ''' <summary>A money value as the screen's money boxes read it (two decimals).</summary>
    Protected Sub PoeValor(ByVal nome As String, ByVal valor As Object)
        If valor Is Nothing OrElse IsDBNull(valor) Then valor = 0
        ' The format's decimal separator follows the current culture. Under a comma culture,
        ' 1234.5 shows as 1234,50, matching the "0,00" that LimparDados writes.
        Poe(nome, Format(CDec(valor), "0.00"))
    End Sub

    ''' <summary>
    ''' Opens the shared connection only when it is closed and closes it afterwards. DBNull comes
    ''' back as Nothing, so callers test one value for a missing result.
    ''' </summary>
    Protected Function Escalar(ByVal cmd As SqlCommand) As Object
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim valor As Object = cmd.ExecuteScalar()
        conn.Close()
        If IsDBNull(valor) Then Return Nothing
        Return valor
    End Function

    Protected Function Linha(ByVal cmd As SqlCommand) As DataRow
        cmd.Connection = conn
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter(cmd)
        ' Fill opens and closes the connection by itself. Only the first row is returned, and
        ' Nothing when the query finds none.
        da.Fill(ds)
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        Return ds.Tables(0).Rows(0)
    End Function

    ''' <summary>
    ''' Taxpayer codes go into the lists as text, the type the screens hand them in (the requester's
    ''' code box).
    ''' </summary>
    Private Sub ListaContribuintes(ByVal nome As String)
        ' Any failure, including a form without this list, is swallowed and the list stays as it
        ' was. SelectedIndex -1 leaves no taxpayer chosen after binding.
        Try
            Dim da As New SqlDataAdapter("select cast(codigo as varchar(12)) as codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            Dim cmb As ComboBox = Ctl(nome)
            cmb.DataSource = ds.Tables(0).DefaultView
            cmb.DisplayMember = "nome"
            cmb.ValueMember = "codigo"
            cmb.SelectedIndex = -1
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AlimentaContribuinte()
        ListaContribuintes("CmbContribuinte")
    End Sub

    Public Sub AlimentaContribuinteCons()
        ListaContribuintes("CmbContribuinteCons")
    End Sub

    Public Sub AlimentaSistema()
        Try
            ' Each item shows as "code - description", while the code stays the value. Nothing
            ' resets the selection here; Limpar does that later.
            Dim da As New SqlDataAdapter("SELECT codigo,(cast(codigo as varchar) + ' - ' + cast(descricao as varchar(max))) as coluna12 FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            Dim cmb As ComboBox = Ctl("CmbSistema")
            cmb.DataSource = ds.Tables(0).DefaultView
            cmb.DisplayMember = "coluna12"
            cmb.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>"" when the taxpayer exists, "Erro" otherwise.</summary>
    Public Function BuscaContribuinte(ByVal contribuinte As String) As String
        Try
            Dim cmd As New SqlCommand("Select count(*) from tb_contribuinte where codigo = @codigo")
            ' Text that is not a number makes CInt throw. That lands in the catch and returns
            ' "Erro", the same as an unknown code.
            cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = CInt(contribuinte)
            If CInt(Escalar(cmd)) > 0 Then Return ""
        Catch ex As Exception
        End Try
        Return "Erro"
    End Function

    ''' <summary>The next certificate number of the year: the highest one plus 1.</summary>
    Public Function codigoautomatico(ByVal exercicio As Integer) As String
        ' The count is per year. If the year's highest number is 7 this returns "8", and a year
        ' with no rows yields 1 through isnull.
        Dim cmd As New SqlCommand("Select isnull(max(nr_certidao),0) + 1 from " & Tabela & " where exercicio = @exercicio")
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Return Escalar(cmd).ToString
    End Function

    ''' <summary>Clears what a register's lookup fills; the request's own fields stay.</summary>
    Public Sub LimparDados()
        For Each nome As String In Dados
            Poe(nome, "")
        Next
        For Each nome As String In Valores
            Poe(nome, "0,00")
        Next
    End Sub

    ''' <summary>Clears the whole screen for a new certificate of the working year, issued today.</summary>
    Public Sub Limpar()
        ' Register boxes are cleared first, then the request fields, so the whole form is blank
        ' before the defaults go in.
        LimparDados()
        For Each nome As String In Pedido
            Poe(nome, "")
        Next
        Poe("TxtExercicio", WkExercicio)
        Poe("TxtExercicio_Base", WkExercicio)
        ' The cast gives Nothing when the form lacks the picker, and setting Value would then
        ' fail, so every form calling Limpar needs both pickers.
        CType(Ctl("TxtDataEmissao"), DateTimePicker).Value = Now
        ' Validity defaults to one month after today. AddMonths moves to the month's last day when
        ' the target month is shorter.
        CType(Ctl("TxtValidade"), DateTimePicker).Value = Now.Date.AddMonths(1)
        For Each nome As String In {"CmbContribuinte", "CmbContribuinteCons", "CmbSistema"}
            Dim cmb As ComboBox = Ctl(nome)
            ' Forms do not all have all three lists, so a missing one is skipped.
            If cmb IsNot Nothing Then cmb.SelectedIndex = -1
        Next
    End Sub

    ''' <summary>
    ''' Fills the screen from the register of the system: 1 water connection, 2 property (of the
    ''' year), 3 and 4 business, 6 the taxpayer itself; 100 takes the requester as the taxpayer.
    ''' </summary>
    Public Sub BuscaDados(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal cadastro As Double, Optional ByVal requerente As String = "")
        ' Any other system code does nothing, not even clearing the register boxes. Codes 6 and
        ' 100 both look up a taxpayer: 6 by the register number, 100 by the requester's code.
        Select Case sistema
            Case 1 : BuscaDadosAgua(cadastro)
            Case 2 : BuscaDadosIptu(exercicio, cadastro)
            Case 3, 4 : BuscaDadosFiscal(cadastro)
            Case 6 : BuscaDadosContribuinte(cadastro)
            Case 100
                ' With no requester typed, code 100 leaves the form unchanged.
                If requerente <> "" Then BuscaDadosContribuinte(CDbl(requerente))
        End Select
    End Sub

    Private Function Registro(ByVal sql As String, ByVal cadastro As Double, Optional ByVal exercicio As Integer = 0) As DataRow
        ' Clearing before the query means a register that is not found leaves blank boxes, never
        ' those of the previous one.
        LimparDados()
        Dim cmd As New SqlCommand(sql)
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        ' @exercicio is always added. Queries that do not mention it ignore it, and only the
        ' property lookup uses it.
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Dim row As DataRow = Linha(cmd)
        If row Is Nothing Then MsgBox("Cadastro não encontrado")
        Return row
    End Function

    ''' <summary>
    ''' The street column has a different name in each table, so the caller passes its value.
    ''' Street, city and state codes are turned into names, with a null code giving "".
    ''' </summary>
    Private Sub PoeEndereco(ByVal row As DataRow, ByVal logradouro As Object)
        Poe("TxtEnderecoImovel", If(IsDBNull(logradouro), "", Nome("Select nome from tb_logradouro where codigo = @codigo", logradouro)))
        Poe("TxtNumero", row("numero"))
        Poe("TxtBairro", row("bairro"))
        Poe("TxtCep", row("cep"))
        Poe("TxtCidade", If(IsDBNull(row("cidade")), "", Nome("Select cidnome from tb_cidades where cidadeid = @codigo", row("cidade"))))
        Poe("TxtUf", If(IsDBNull(row("uf")), "", Nome("Select estadosigla from tb_estados where estadoid = @codigo", row("uf"))))
    End Sub

    Private Function Nome(ByVal sql As String, ByVal codigo As Object) As String
        Dim cmd As New SqlCommand(sql)
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = CInt(codigo)
        Dim valor As Object = Escalar(cmd)
        ' A code with no row gives "" instead of failing.
        Return If(valor Is Nothing, "", valor.ToString)
    End Function

    Protected Function NomeContribuinte(ByVal contribuinte As Object) As String
        ' A null or empty code returns "" without querying.
        If IsDBNull(contribuinte) OrElse contribuinte.ToString = "" Then Return ""
        Return Nome("Select nome from tb_contribuinte where codigo = @codigo", contribuinte)
    End Function

    Public Sub BuscaDadosContribuinte(ByVal cadastro As Double)
        Dim row As DataRow = Registro("Select * from tb_contribuinte where codigo = @cadastro", cadastro)
        If row Is Nothing Then Exit Sub
        Poe("TxtContribuinte", row("codigo"))
        Poe("TxtNomeContribuinte", row("nome"))
        ' This table's street is put in as it is, with no name lookup, unlike the other registers.
        Poe("TxtEnderecoImovel", row("logradouro"))
        Poe("TxtNumero", row("numero"))
        Poe("TxtBairro", row("bairro"))
        Poe("TxtCep", row("cep"))
        ' A null city or state writes nothing, leaving the "" that Registro's clearing put there.
        If Not IsDBNull(row("cidade")) Then Poe("TxtCidade", Nome("Select cidnome from tb_cidades where cidadeid = @codigo", row("cidade")))
        If Not IsDBNull(row("uf")) Then Poe("TxtUf", Nome("Select estadosigla from tb_estados where estadoid = @codigo", row("uf")))
        Poe("TxtCnpj", row("cnpj"))
    End Sub

    Public Sub BuscaDadosAgua(ByVal cadastro As Double)
        Dim row As DataRow = Registro("Select * from tb_cadlig_agua where cadastro = @cadastro", cadastro)
        If row Is Nothing Then Exit Sub
        Poe("TxtContribuinte", row("contribuinte"))
        ' The register holds only the taxpayer's code, so the name comes from a second query.
        Poe("TxtNomeContribuinte", NomeContribuinte(row("contribuinte")))
        PoeEndereco(row, row("cod_logradouro"))
        Poe("TxtQuadra", row("quadra"))
        Poe("TxtLote", row("lote"))
        Poe("TxtCompromissario", row("compromissario"))
    End Sub

    Public Sub BuscaDadosFiscal(ByVal cadastro As Double)
        Dim row As DataRow = Registro("Select * from tb_cadastro_fiscal where cadastro = @cadastro", cadastro)
        If row Is Nothing Then Exit Sub
        Poe("TxtContribuinte", row("contribuinte"))
        ' The name box carries the company name followed by its CNPJ/CPF, for example "ACME
        ' Cnpj/CPF: 123".
        Poe("TxtNomeContribuinte", row("razaosocial").ToString & "  Cnpj/CPF: " & row("cpfcnpj").ToString)
        Poe("TxtCnpj", row("cpfcnpj"))
        Poe("TxtInscrEstadual", row("inscr_estadual"))
        Poe("TxtDataAbertura", If(IsDBNull(row("data_abertura")), "", Format(row("data_abertura"), "dd/MM/yyyy")))
        PoeEndereco(row, row("logradouro"))
        Poe("TxtInscricao_Municipal", row("inscr_municipal"))
        Poe("TxtDadosAdicionais", row("atividade_principal"))
        ' A cancelled business shows its cancellation date in the location box. Otherwise that box
        ' keeps the "" from clearing.
        If Not IsDBNull(row("data_cancelamento")) Then Poe("TxtLocalizacao", "Cancelado em: " & Format(row("data_cancelamento"), "dd/MM/yyyy"))
    End Sub

    ''' <summary>The property as registered in the given year; its sale value is land plus building.</summary>
    Public Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim row As DataRow = Registro("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", cadastro, exercicio)
        If row Is Nothing Then Exit Sub
        Poe("TxtContribuinte", row("contribuinte"))
        Poe("TxtNomeContribuinte", NomeContribuinte(row("contribuinte")))
        PoeEndereco(row, row("codigo_logradouro"))
        Poe("TxtInscricao_Municipal", row("inscricao"))
        Poe("TxtRegistro_Cartorio", row("registro_cartorio"))
        Poe("TxtDataAbertura", If(IsDBNull(row("data_construcao")), "", Format(row("data_construcao"), "dd/MM/yyyy")))
        Poe("TxtQuadra", row("quadra"))
        Poe("TxtLote", row("lote_escritura"))
        Poe("TxtCompromissario", row("compromissario"))
        ' A null value counts as 0, so the total still adds up. Land 10000 and building 25000 show
        ' a total of 35000,00.
        Dim territorial As Decimal = If(IsDBNull(row("valor_venal_territorial")), 0, CDec(row("valor_venal_territorial")))
        Dim predial As Decimal = If(IsDBNull(row("valor_venal_predial")), 0, CDec(row("valor_venal_predial")))
        PoeValor("TxtValorVTerritorial", territorial)
        PoeValor("TxtValorVPredial", predial)
        PoeValor("TxtValorVenalTotal", territorial + predial)
        ' These three go through PoeValor, which turns nulls into 0,00 by itself.
        PoeValor("TxtTerreno", row("terreno"))
        PoeValor("TxtEdificacao", row("edificacao"))
        PoeValor("TxtTestadaPrincipal", row("testada_imovel"))
    End Sub

    ''' <summary>
    ''' Lists the certificates issued between two dates (dd/MM/yyyy), for one requester when one is
    ''' given; the id comes first and hidden, as the screens load the row by it.
    ''' </summary>
    Protected Sub Grade(ByVal grid As DataGridView, ByVal sql As String, ByVal datainicial As String, ByVal datafinal As String, ByVal contribuinte As String)
        Try
            Dim cmd As New SqlCommand(sql, conn)
            ' The dates are parsed by CDate in the current culture. Text that is not a date ends
            ' in the catch and a message box.
            cmd.Parameters.Add("@datainicial", SqlDbType.Date).Value = CDate(datainicial)
            cmd.Parameters.Add("@datafinal", SqlDbType.Date).Value = CDate(datafinal)
            ' An empty requester sends 0, which the callers' queries read as any requester.
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = If(contribuinte = "", 0, CInt(contribuinte))
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(ds)
            grid.DataSource = ds
            ' DataMember names the filled table, so the grid shows its rows.
            grid.DataMember = ds.Tables(0).ToString
            Dim titulos() As String = {"id", "Ano", "Nr. Certidão", "Dt. Emissão", "Requerente", "Nome", "Sistema", "Cadastro"}
            Dim larguras() As Integer = {0, 50, 70, 70, 70, 250, 80, 80}
            ' The titles assume the query's first eight columns in this order. A query with fewer
            ' columns fails here and shows the error.
            For i As Integer = 0 To titulos.Length - 1
                grid.Columns(i).HeaderText = titulos(i)
                grid.Columns(i).Width = larguras(i)
            Next
            ' The id stays in the row for loading a certificate but is not shown.
            grid.Columns(0).Visible = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ' The certificate's fee slip: a sundry-revenue guide found again by its description.
    Public Function VerificaGuiaDiversa(ByVal descricao As String) As Integer
        ' Each fee-slip call makes a new dbFiscalAlvara and returns its answer unchanged.
        Return New dbFiscalAlvara().VerificaGuiaDiversa(descricao)
    End Function

    Public Function VerificaNumeroGuiaDiversa(ByVal descricao As String) As Double
        Return New dbFiscalAlvara().VerificaNumeroGuiaDiversa(descricao)
    End Function

    Public Function GravarGuiaDiversa(ByVal data_emissao As Date, ByVal contribuinte As Double, ByVal valor_total As Decimal, ByVal descricao As String, ByVal data_vencimento As Date, ByVal quantidade_parcela As Integer) As Double
        Return New dbFiscalAlvara().GravarGuiaDiversa(data_emissao, contribuinte, valor_total, descricao, data_vencimento, quantidade_parcela)
    End Function

    Public Sub GravarGuiaDiversaItens(ByVal numero_guia As Double, ByVal tributo As Integer, ByVal valor As Decimal)
        Call New dbFiscalAlvara().GravarGuiaDiversaItens(numero_guia, tributo, valor)
    End Sub

End Class
