' Data-access and form-filling helpers for ITBI guides, working directly on the shared connection
' conn and on the controls of FrmItbi. Combo loaders bind lookup tables. The Busca routines read
' one cadastro or contribuinte row and copy its fields into the form, Carregar and Limpar restore
' or reset the whole form, and Gravar inserts a guide and returns its new number through
' fIdentity. A guide's financial rows are those with sistema = 10 and seqsistema equal to
' numero_guia, a link that VerificaPagamento, DeletaFinanSeq and AlimentaGrid rely on. The combos
' should be loaded before BuscaIptu, BuscaEstrada or Carregar, because those select combo entries
' by code.
Imports System.Data.OleDb
Imports System.Data.SqlClient
''' <summary>
''' Declares no fields of its own. All state lives in conn, in the shared values WkExercicio and
''' WkCodUsuario, and in the FrmItbi controls it reads and writes.
''' </summary>
Public Class dbItbi

    ''' <summary>
    ''' Counts the guide's financial rows that have a payment date, so a result above zero means at
    ''' least one payment is recorded. Zero means either no financial row exists for the guide or
    ''' none of its rows is paid.
    ''' </summary>
    Function VerificaPagamento(ByVal numero_guia As Double)
        Dim myitem As Integer
        Dim comando As New SqlCommand("", conn)
        ' "not pagamento is null" is the same test as "pagamento is not null". Only rows of
        ' sistema 10 count, so financial rows of other systems with the same seqsistema are
        ' ignored.
        comando.CommandText = "Select count(*) from tb_cadastro_financeiro where seqsistema = @numero_guia AND sistema = 10 and not pagamento is null"
        comando.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        comando.Connection = conn
        ' This open-if-closed check appears throughout the class, so the shared connection works
        ' whether an earlier call left it open or closed.
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' COUNT(*) always returns exactly one row, so ExecuteScalar yields a number even when
        ' nothing matches.
        myitem = comando.ExecuteScalar
        conn.Close()
        Return myitem
    End Function

    ''' <summary>
    ''' Fills CmbContribuinte with every contribuinte that has no exclusion date, sorted by name. On
    ''' any error the Catch is silent and the combo keeps its previous contents.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        '////////////////////////////////////////////////////////////////
        ' SUB PARA CARREGAR CONTRIBUINTE NO COMBO
        '////////////////////////////////////////////////////////////////

        Try
            Dim DS As System.Data.DataSet
            Dim SQL As String
            SQL = "select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome"
            ' The data adapter opens and closes CadSis.conn by itself during Fill when the
            ' connection is closed, so no explicit Open is needed here.
            Dim comando = New Data.SqlClient.SqlDataAdapter(SQL, CadSis.conn)

            DS = New Data.DataSet
            comando.Fill(DS)

            Dim Tabela As DataTable
            Tabela = DS.Tables(0)

            ' The combo shows nome and uses codigo as its value. BuscaIptu, BuscaEstrada and
            ' Carregar depend on codigo being the ValueMember when they set SelectedValue to a
            ' contribuinte code.
            FrmItbi.CmbContribuinte.DataSource = Tabela.DefaultView
            FrmItbi.CmbContribuinte.DisplayMember = "nome"
            FrmItbi.CmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Logically deletes a guide: the row stays in tb_itbi, but it is stamped with the current time
    ''' and user. AlimentaGrid filters on data_exclusao is null, so a guide marked here no longer
    ''' appears in the grid.
    ''' </summary>
    Public Sub ExclusaoGuia(id As Double)
        Dim comando = New SqlCommand("", conn)
        comando.CommandText = "UPDATE tb_itbi SET data_exclusao = @data_exclusao,usuario_exclusao=@usuario_exclusao WHERE numero_guia = " & id
        comando.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now()
        ' WkCodUsuario records which logged-in user marked the exclusion.
        comando.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Removes a guide's financial records in two passes, first the child rows in
    ''' tb_cadastro_financeiro_seq and then the tb_cadastro_financeiro rows themselves.
    ''' </summary>
    Public Sub DeletaFinanSeq(id As Double)
        Dim comando = New SqlCommand("", conn)
        comando.Dispose()
        ' The seq rows are found by joining on every key column of the financial row. The join
        ' needs the financial rows to still exist, which is why this DELETE must run before the
        ' second one; in reverse order it would match nothing.
        comando.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON(finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida)  WHERE finan.seqsistema = @seqsistema AND finan.sistema=10"
        comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = id
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()
        comando.Dispose()
        ' The same command object is reused for the second statement. The parameter name differs
        ' from the first one, so it does not clash with the @seqsistema already in the collection.
        comando.CommandText = "DELETE " _
                & "from tb_cadastro_financeiro  " _
                & "WHERE tb_cadastro_financeiro.seqsistema = @seqsistema1 " _
                & "AND tb_cadastro_financeiro.sistema=10"
        comando.Parameters.Add("@seqsistema1", SqlDbType.BigInt).Value = id
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        comando.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Resets only the property block of the form (seller, address, areas, values, INCRA, property
    ''' data) before a new cadastro is looked up. Buyer, guide number and transaction fields are
    ''' left alone.
    ''' </summary>
    Public Sub LimparCadastro()
        FrmItbi.TxtContribuinte.Text = ""
        FrmItbi.CmbContribuinte.SelectedIndex = -1
        FrmItbi.TxtEndereco.Text = ""
        FrmItbi.TxtNumero.Text = ""
        FrmItbi.TxtComplemento.Text = ""
        FrmItbi.TxtBairro.Text = ""
        FrmItbi.TxtUF.Text = ""
        FrmItbi.TxtCidade.Text = ""
        FrmItbi.TxtCep.Text = ""
        ' The six-decimal defaults match the FormatNumber(..., 6) formatting that BuscaEstrada
        ' applies to alqueires and hectares.
        FrmItbi.TxtAlqueires.Text = "0,000000"
        FrmItbi.TxtHectares.Text = "0,000000"
        FrmItbi.TxtValorVenal.Text = "0,00"
        FrmItbi.TxtValorVenal_Instrumento.Text = "0,00"
        FrmItbi.TxtIncra.Text = ""
        FrmItbi.TxtDados_Imovel.Text = ""
    End Sub

    ''' <summary>
    ''' Same query as AlimentaContribuinte, bound to the query combo CmbContribuinteCons. Each
    ''' loader fills its own DataSet, so each combo has its own list and selecting in one does not
    ''' move the others.
    ''' </summary>
    Public Sub AlimentaContribuinteCons()
        '////////////////////////////////////////////////////////////////
        ' SUB PARA CARREGAR CONTRIBUINTE NO COMBO
        '////////////////////////////////////////////////////////////////

        Try
            Dim DS As System.Data.DataSet
            Dim SQL As String
            SQL = "select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome"
            Dim comando = New Data.SqlClient.SqlDataAdapter(SQL, CadSis.conn)

            DS = New Data.DataSet
            comando.Fill(DS)

            Dim Tabela As DataTable
            Tabela = DS.Tables(0)

            FrmItbi.CmbContribuinteCons.DataSource = Tabela.DefaultView
            FrmItbi.CmbContribuinteCons.DisplayMember = "nome"
            FrmItbi.CmbContribuinteCons.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the property block from the urban (IPTU) cadastro of the current exercise. When no row
    ''' exists, Rows(0) throws and the Catch clears the block again, so the form is never left half
    ''' filled from a previous cadastro.
    ''' </summary>
    Public Sub BuscaIptu(ByVal cadastro As Double)
        Dim valorVenal As Decimal
        valorVenal = 0
        Try
            ' The block is cleared first, so a column that is null in the new row shows the
            ' default value instead of the previous property's data.
            LimparCadastro()
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = " & CadSis.WkExercicio & " and cadastro = " & cadastro & "", conn)
            da.Fill(dt)
            Dim dr As DataRow = dt.Tables(0).Rows(0)

            If Not IsDBNull(dr("contribuinte")) Then FrmItbi.TxtContribuinte.Text = dr("contribuinte").ToString
            If Not IsDBNull(dr("codigo_logradouro")) Then FrmItbi.TxtEndereco.Text = dr("codigo_logradouro").ToString
            If Not IsDBNull(dr("numero")) Then FrmItbi.TxtNumero.Text = dr("numero").ToString
            If Not IsDBNull(dr("complemento")) Then FrmItbi.TxtComplemento.Text = dr("complemento").ToString
            If Not IsDBNull(dr("bairro")) Then FrmItbi.TxtBairro.Text = dr("bairro").ToString
            ' The row stores state and city as numeric codes. BuscaUF turns the state code into
            ' its abbreviation, and BuscaCidade needs the raw state code together with the city
            ' code, not the abbreviation just written to TxtUF.
            If Not IsDBNull(dr("uf")) Then FrmItbi.TxtUF.Text = BuscaUF(dr("uf").ToString)
            If Not IsDBNull(dr("cidade")) Then FrmItbi.TxtCidade.Text = BuscaCidade(dr("uf").ToString, dr("cidade").ToString)
            If Not IsDBNull(dr("cep")) Then FrmItbi.TxtCep.Text = dr("cep").ToString
            ' The total venal value is the land value plus the building value, with a null part
            ' counted as zero. For example, territorial 10000 and predial 25000 give 35000, and
            ' territorial 10000 with predial null gives 10000.
            If Not IsDBNull(dr("valor_venal_territorial")) Then valorVenal = dr("valor_venal_territorial")
            If Not IsDBNull(dr("valor_venal_predial")) Then valorVenal = valorVenal + dr("valor_venal_predial")

            FrmItbi.TxtValorVenal.Text = valorVenal
            ' TxtContribuinte temporarily holds the seller code from the row. Here it selects the
            ' matching combo entry, and the next line writes the combo's value back, so the
            ' textbox and the combo agree.
            FrmItbi.CmbContribuinte.SelectedValue = CInt(Val(FrmItbi.TxtContribuinte.Text))
            FrmItbi.TxtContribuinte.Text = FrmItbi.CmbContribuinte.SelectedValue
            ' TxtEndereco held the street code up to this point, and is now replaced by the street
            ' name from tb_logradouro.
            FrmItbi.TxtEndereco.Text = BuscaNomeLogradouro(FrmItbi.TxtEndereco.Text)
            ' Builds a summary such as "Quadra: 12 - Lote Inscr.: 5 - Lote Escr.: 7". When quadra
            ' is null, the text starts with " - Lote Inscr.: ..." because the box was cleared
            ' beforehand.
            If Not IsDBNull(dr("quadra")) Then FrmItbi.TxtDados_Imovel.Text = "Quadra: " & dr("quadra")
            If Not IsDBNull(dr("lote_inscricao")) Then FrmItbi.TxtDados_Imovel.Text = FrmItbi.TxtDados_Imovel.Text & " - Lote Inscr.: " & dr("lote_inscricao")
            If Not IsDBNull(dr("lote_escritura")) Then FrmItbi.TxtDados_Imovel.Text = FrmItbi.TxtDados_Imovel.Text & " - Lote Escr.: " & dr("lote_escritura")
        Catch ex As Exception
            LimparCadastro()
        End Try
    End Sub

    ''' <summary>
    ''' Rural counterpart of BuscaIptu, reading tb_cadastro_estrada without an exercise filter. The
    ''' location goes into the address box, and the property name goes into the complement box.
    ''' </summary>
    Public Sub BuscaEstrada(ByVal cadastro As Double)

        Try
            LimparCadastro()
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadastro_estrada where cadastro = " & cadastro & "", conn)

            da.Fill(dt)

            Dim dr As DataRow = dt.Tables(0).Rows(0)

            If Not IsDBNull(dr("contribuinte")) Then FrmItbi.TxtContribuinte.Text = dr("contribuinte").ToString
            If Not IsDBNull(dr("localizacao")) Then FrmItbi.TxtEndereco.Text = dr("localizacao").ToString
            If Not IsDBNull(dr("nome_propriedade")) Then FrmItbi.TxtComplemento.Text = dr("nome_propriedade").ToString
            If Not IsDBNull(dr("uf")) Then FrmItbi.TxtUF.Text = BuscaUF(dr("uf").ToString)
            If Not IsDBNull(dr("cidade")) Then FrmItbi.TxtCidade.Text = BuscaCidade(dr("uf").ToString, dr("cidade").ToString)
            ' Areas are formatted to six decimal places in the current culture. For example, 12.5
            ' hectares becomes 12,500000 where the comma is the decimal separator.
            If Not IsDBNull(dr("hectares")) Then FrmItbi.TxtHectares.Text = FormatNumber(dr("hectares").ToString, 6)
            If Not IsDBNull(dr("alqueires")) Then FrmItbi.TxtAlqueires.Text = FormatNumber(dr("alqueires").ToString, 6)
            If Not IsDBNull(dr("incra")) Then FrmItbi.TxtIncra.Text = dr("incra").ToString
            If Not IsDBNull(dr("cep")) Then FrmItbi.TxtCep.Text = dr("cep").ToString
            ' Same round trip through the seller combo as in BuscaIptu, so the textbox shows the
            ' code the combo accepted.
            FrmItbi.CmbContribuinte.SelectedValue = CInt(Val(FrmItbi.TxtContribuinte.Text))
            FrmItbi.TxtContribuinte.Text = FrmItbi.CmbContribuinte.SelectedValue
        Catch ex As Exception
            LimparCadastro()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the contribuinte's name. When no row matches, or the query fails, it returns the
    ''' fixed message text instead of throwing.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal codigo As Integer)
        Try
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select nome from tb_contribuinte where codigo = " & codigo & " ", conn)
            Dim nome As String
            da.Fill(dt)

            Dim dr As DataRow = dt.Tables(0).Rows(0)

            nome = dr("nome").ToString
            Return nome
        Catch ex As Exception
            Return "contribuinte não cadastrado"
        End Try
    End Function

    ''' <summary>
    ''' Returns the name of a street that has not been excluded. An excluded or unknown code yields
    ''' the fixed "não cadastrado" text, which BuscaIptu then shows in the address box.
    ''' </summary>
    Public Function BuscaNomeLogradouro(ByVal codigo As Integer)
        Try
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select nome from tb_logradouro where dt_exclusao is null and codigo = " & codigo & " ", conn)
            Dim logradouro As String
            da.Fill(dt)

            Dim dr As DataRow = dt.Tables(0).Rows(0)
            logradouro = dr("nome").ToString
            Return logradouro
        Catch ex As Exception
            Return "logradouro não cadastrado"
        End Try
    End Function

    ''' <summary>
    ''' Maps a state id to its abbreviation, for example for TxtUF. It returns an empty string when
    ''' the id is unknown.
    ''' </summary>
    Public Function BuscaUF(ByVal codigo As Integer)
        Try
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select estadosigla from tb_estados where estadoid = " & codigo & " ", conn)
            da.Fill(dt)

            Return dt.Tables(0).Rows(0)("estadosigla").ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Cities are keyed by state and city id together, so the same city id under another state
    ''' gives a different name or none. It returns an empty string when there is no match.
    ''' </summary>
    Public Function BuscaCidade(ByVal codigouf As Integer, ByVal codigocidade As Integer)
        Try
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select cidnome from tb_cidades where estadoid = " & codigouf & " and cidadeid = " & codigocidade & " ", conn)
            da.Fill(dt)

            Return dt.Tables(0).Rows(0)("cidnome").ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills the transaction-nature combo. Each entry shows "code - description" and keeps the
    ''' numeric code as its value, which Carregar selects through natureza_transacao.
    ''' </summary>
    Public Sub AlimentaCodigo_Cobranca()

        '////////////////////////////////////////////////////////////////
        ' SUB PARA CARREGAR CODIGO X NATUREZA NO COMBO
        '////////////////////////////////////////////////////////////////

        Try
            Dim DS As System.Data.DataSet
            Dim SQL As String
            ' CAST to varchar with no length uses SQL Server's default of 30 characters, so a
            ' longer description appears cut to its first 30 characters in the combo.
            SQL = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12 FROM tb_natureza_itbi order by codigo"
            Dim comando = New Data.SqlClient.SqlDataAdapter(SQL, CadSis.conn)
            DS = New Data.DataSet
            comando.Fill(DS)
            Dim Tabela As DataTable
            Tabela = DS.Tables(0)

            FrmItbi.CmbNatureza_Transacao.DataSource = Tabela.DefaultView
            FrmItbi.CmbNatureza_Transacao.DisplayMember = "coluna12"
            FrmItbi.CmbNatureza_Transacao.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears only the buyer's address and contact boxes, leaving the buyer combo and code
    ''' untouched. This lets BuscaContribuinteComprador refill them without losing the selection
    ''' that triggered it.
    ''' </summary>
    Public Sub LimparDadosComprador()
        FrmItbi.TxtEndereco_Comprador.Text = ""
        FrmItbi.TxtNumero_Comprador.Text = ""
        FrmItbi.TxtComplemento_Comprador.Text = ""
        FrmItbi.TxtBairro_Comprador.Text = ""
        FrmItbi.TxtUf_Comprador.Text = ""
        FrmItbi.TxtCidade_Comprador.Text = ""
        FrmItbi.TxtCep_Comprador.Text = ""
        FrmItbi.TxtTelefone_Comprador.Text = ""
        FrmItbi.TxtEmail_Comprador.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the entire guide form to the state of a new entry. Carregar calls it first, so every
    ''' field it does not write keeps these defaults.
    ''' </summary>
    Public Sub Limpar()
        FrmItbi.TxtNumero_Guia.Text = ""
        ' Index 0 is the first ITBI type. AlimentaGrid shows tipo_itbi 0 as IPTU, and Carregar
        ' sets this index straight from tipo_itbi.
        FrmItbi.CmbTipo_Itbi.SelectedIndex = 0
        FrmItbi.TxtCadastro.Text = ""
        LimparCadastro()
        FrmItbi.CmbContribuinte_Comprador.SelectedValue = -1
        FrmItbi.TxtContribuinte_Comprador.Text = ""
        LimparDadosComprador()
        ' These assignments run after LimparCadastro, so they override the values it set. The
        ' final state is "0,00" for alqueires and an empty hectares box.
        FrmItbi.TxtAlqueires.Text = "0,00"
        FrmItbi.TxtHectares.Text = ""
        FrmItbi.TxtValorVenal.Text = "0,00"
        FrmItbi.TxtValorVenal_Instrumento.Text = "0,00"
        FrmItbi.CmbTipo_Financiamento.SelectedIndex = -1
        FrmItbi.TxtValor_Transacao.Text = "0,00"
        FrmItbi.TxtValor_Financiado.Text = "0,00"
        FrmItbi.TxtValorVenal_Instrumento.Text = "0,00"
        FrmItbi.TxtValor_Recolher.Text = "0,00"
        FrmItbi.TxtData_Transacao.Value = Now
        ' The _1 option of each radio pair is the default. Carregar checks _1 when the stored
        ' value is 1 and _2 otherwise.
        FrmItbi.R_TipoInstru_1.Checked = True
        FrmItbi.R_totalidade_1.Checked = True
        FrmItbi.R_Corretagem_1.Checked = True
        FrmItbi.CmbContribuinte_Corretor.SelectedValue = -1
        FrmItbi.TxtValor_Corretagem.Text = "0,00"
        FrmItbi.CmbCartorio.SelectedValue = -1
        FrmItbi.TxtMatricula.Text = ""
        FrmItbi.TxtDados_Imovel.Text = ""
        FrmItbi.CmbContribuinteCons.SelectedValue = -1
    End Sub

    ''' <summary>
    ''' Copies the buyer's address and contacts from tb_contribuinte into the buyer boxes. It
    ''' returns an empty string on success and "Erro" when the code has no row or the read fails.
    ''' </summary>
    Public Function BuscaContribuinteComprador(ByVal codigo As Integer)
        Try
            ' The boxes are cleared first, so no data of a previously chosen buyer remains when a
            ' column is null.
            LimparDadosComprador()
            Dim dt As New DataSet
            Dim comando = New SqlDataAdapter("Select * from tb_contribuinte where codigo = @codigo", conn)
            comando.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            comando.Fill(dt)
            Dim dr As DataRow = dt.Tables(0).Rows(0)
            If Not IsDBNull(dr("logradouro")) Then FrmItbi.TxtEndereco_Comprador.Text = dr("logradouro").ToString
            If Not IsDBNull(dr("numero")) Then FrmItbi.TxtNumero_Comprador.Text = dr("numero").ToString
            If Not IsDBNull(dr("complemento")) Then FrmItbi.TxtComplemento_Comprador.Text = dr("complemento").ToString
            If Not IsDBNull(dr("bairro")) Then FrmItbi.TxtBairro_Comprador.Text = dr("bairro").ToString
            If Not IsDBNull(dr("uf")) Then FrmItbi.TxtUf_Comprador.Text = BuscaUF(dr("uf").ToString)
            ' As in BuscaIptu, the city lookup uses the stored state code, not the abbreviation
            ' written to TxtUf_Comprador.
            If Not IsDBNull(dr("cidade")) Then FrmItbi.TxtCidade_Comprador.Text = BuscaCidade(dr("uf").ToString, dr("cidade").ToString)
            If Not IsDBNull(dr("cep")) Then FrmItbi.TxtCep_Comprador.Text = dr("cep").ToString
            If Not IsDBNull(dr("tel_residencial")) Then FrmItbi.TxtTelefone_Comprador.Text = dr("tel_residencial").ToString
            If Not IsDBNull(dr("email")) Then FrmItbi.TxtEmail_Comprador.Text = dr("email").ToString
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the lowest tributo code set up for system 10 in the current exercise. MIN over no
    ''' rows still returns one row holding NULL, which the IsDBNull check turns into 0; any error
    ''' also yields 0.
    ''' </summary>
    Function BuscaCoditoTributo()
        Try
            Dim Tributo As Integer = 0
            Dim dt As New DataSet
            Dim comando = New SqlDataAdapter("Select min(tributo) as tributo from tb_tributos where exercicio = @exercicio and sistema=10", conn)
            comando.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            comando.Fill(dt)
            Dim dr As DataRow = dt.Tables(0).Rows(0)
            If Not IsDBNull(dr("tributo")) Then Tributo = dr("tributo").ToString
            Return Tributo
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the buyer combo from the same active-contribuinte query, each into its own DataSet so
    ''' that it selects independently of the seller combo.
    ''' </summary>
    Public Sub AlimentaContribuinteComprador()
        '////////////////////////////////////////////////////////////////
        ' SUB PARA CARREGAR CONTRIBUINTE NO COMBO
        '////////////////////////////////////////////////////////////////

        Try
            Dim DS As System.Data.DataSet
            Dim SQL As String
            SQL = "select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome"
            Dim comando = New Data.SqlClient.SqlDataAdapter(SQL, CadSis.conn)

            DS = New Data.DataSet
            comando.Fill(DS)

            Dim Tabela As DataTable
            Tabela = DS.Tables(0)

            FrmItbi.CmbContribuinte_Comprador.DataSource = Tabela.DefaultView
            FrmItbi.CmbContribuinte_Comprador.DisplayMember = "nome"
            FrmItbi.CmbContribuinte_Comprador.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the broker combo the same way. Carregar selects it from the vendedor column when that
    ''' column is not null.
    ''' </summary>
    Public Sub AlimentaContribuinteCorretor()
        '////////////////////////////////////////////////////////////////
        ' SUB PARA CARREGAR CONTRIBUINTE NO COMBO
        '////////////////////////////////////////////////////////////////

        Try
            Dim DS As System.Data.DataSet
            Dim SQL As String
            SQL = "select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome"
            Dim comando = New Data.SqlClient.SqlDataAdapter(SQL, CadSis.conn)

            DS = New Data.DataSet
            comando.Fill(DS)

            Dim Tabela As DataTable
            Tabela = DS.Tables(0)

            FrmItbi.CmbContribuinte_Corretor.DataSource = Tabela.DefaultView
            FrmItbi.CmbContribuinte_Corretor.DisplayMember = "nome"
            FrmItbi.CmbContribuinte_Corretor.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads registry offices ordered by description, with codigo as the value. Carregar and Gravar
    ''' treat this code as optional.
    ''' </summary>
    Public Sub AlimentaCartorio()
        '////////////////////////////////////////////////////////////////
        ' SUB PARA CARREGAR Cartorio NO COMBO
        '////////////////////////////////////////////////////////////////

        Try
            Dim DS As System.Data.DataSet
            Dim SQL As String
            SQL = "select codigo,descricao from tb_cartorio order by descricao"
            Dim comando = New Data.SqlClient.SqlDataAdapter(SQL, CadSis.conn)

            DS = New Data.DataSet
            comando.Fill(DS)

            Dim Tabela As DataTable
            Tabela = DS.Tables(0)

            FrmItbi.CmbCartorio.DataSource = Tabela.DefaultView
            FrmItbi.CmbCartorio.DisplayMember = "descricao"
            FrmItbi.CmbCartorio.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads a saved guide into the form. There is no Try, so a guide number with no row makes
    ''' Rows(0) throw to the caller instead of leaving a partly filled form.
    ''' </summary>
    Public Sub Carregar(ByVal numero_guia As Integer)
        Limpar()
        Dim dt As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_itbi where numero_guia = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia
        da.Fill(dt)
        Dim dr As DataRow = dt.Tables(0).Rows(0)
        FrmItbi.TxtNumero_Guia.Text = dr("numero_guia").ToString
        ' The stored tipo_itbi text is converted implicitly to an index, so type 0 selects the
        ' first entry and type 1 the second.
        FrmItbi.CmbTipo_Itbi.SelectedIndex = dr("tipo_itbi").ToString
        FrmItbi.TxtCadastro.Text = dr("cadastro").ToString
        ' Val followed by CInt turns the stored value into an Integer code, matching the combo's
        ' integer ValueMember; an empty value becomes 0.
        FrmItbi.CmbNatureza_Transacao.SelectedValue = CInt(Val(dr("natureza_transacao").ToString))
        FrmItbi.TxtEndereco.Text = dr("logradouro").ToString
        FrmItbi.TxtNumero.Text = dr("numero").ToString
        FrmItbi.TxtComplemento.Text = dr("complemento").ToString
        FrmItbi.TxtCidade.Text = dr("cidade").ToString
        FrmItbi.TxtUF.Text = dr("uf").ToString
        FrmItbi.TxtCep.Text = dr("cep").ToString
        FrmItbi.TxtContribuinte.Text = dr("contribuinte_vendedor").ToString
        FrmItbi.CmbContribuinte.SelectedValue = CInt(Val(dr("contribuinte_vendedor").ToString))
        FrmItbi.TxtValor_Transacao.Text = dr("valor_transacao").ToString
        FrmItbi.TxtValor_Financiado.Text = dr("valor_financiado").ToString
        FrmItbi.TxtValor_Proporcional.Text = dr("valor_proporcional").ToString
        FrmItbi.TxtValor_Recolher.Text = dr("valor_recolher").ToString
        FrmItbi.CmbTipo_Financiamento.SelectedIndex = dr("tipo_financiamento").ToString
        FrmItbi.TxtData_Transacao.Value = dr("data_transacao")
        ' A stored 1 checks the first option; any other value checks the second. This mirrors the
        ' integers that Gravar stores for these three choices.
        If dr("tipo_instrumento").ToString = 1 Then
            FrmItbi.R_TipoInstru_1.Checked = True
        Else
            FrmItbi.R_TipoInstru_2.Checked = True
        End If
        If dr("totalidade_imovel").ToString = 1 Then
            FrmItbi.R_totalidade_1.Checked = True
        Else
            FrmItbi.R_totalidade_2.Checked = True
        End If
        If dr("intermediacao").ToString = 1 Then
            FrmItbi.R_Corretagem_1.Checked = True
        Else
            FrmItbi.R_Corretagem_2.Checked = True
        End If
        ' The registry office and the broker (vendedor) are the nullable foreign codes, the ones
        ' Gravar writes as NULL when they are empty. They are selected only when present, so a
        ' null value leaves the combo as Limpar reset it.
        If Not IsDBNull(dr("codigo_cartorio")) Then FrmItbi.CmbCartorio.SelectedValue = CInt(Val(dr("codigo_cartorio").ToString))
        FrmItbi.TxtMatricula.Text = dr("matricula").ToString
        FrmItbi.TxtAlqueires.Text = dr("alqueires").ToString
        FrmItbi.TxtHectares.Text = dr("hectares").ToString
        FrmItbi.TxtValorVenal.Text = dr("valor_venal").ToString
        FrmItbi.TxtValorVenal_Instrumento.Text = dr("valor_venal_instrumento").ToString
        FrmItbi.TxtIncra.Text = dr("incra").ToString
        FrmItbi.TxtContribuinte_Comprador.Text = dr("contribuinte_comprador").ToString
        FrmItbi.CmbContribuinte_Comprador.SelectedValue = CInt(Val(dr("contribuinte_comprador").ToString))
        If Not IsDBNull(dr("vendedor")) Then FrmItbi.CmbContribuinte_Corretor.SelectedValue = CInt(Val(dr("vendedor").ToString))
        FrmItbi.TxtDados_Imovel.Text = dr("dados_imovel").ToString
        FrmItbi.TxtValor_Corretagem.Text = dr("valor_corretagem").ToString
        FrmItbi.TxtBairro.Text = dr("bairro_imovel").ToString
        ' Limpar does not reset the aliquota boxes, so when one of these columns is null the box
        ' keeps whatever it already showed.
        If Not IsDBNull(dr("aliquota_instrumento")) Then FrmItbi.TxtAliquotaInstrumento.Text = dr("aliquota_instrumento").ToString
        If Not IsDBNull(dr("aliquota_finan")) Then FrmItbi.TxtAliquotaFinanciado.Text = dr("aliquota_finan").ToString
        If Not IsDBNull(dr("aliquota_naofinan")) Then FrmItbi.TxtAliquotaNaoFinanciado.Text = dr("aliquota_naofinan").ToString

    End Sub

    ''' <summary>
    ''' Inserts a new guide with the values collected from the form and returns its numero_guia,
    ''' read back through fIdentity. It returns 0 when no row was inserted.
    ''' </summary>
    Public Function Gravar(ByVal tipo_itbi As Integer, _
                           ByVal cadastro As Double, _
                           ByVal natureza_transacao As Integer, _
                           ByVal logradouro As String, _
                           ByVal numero As String, _
                           ByVal complemento As String, _
                           ByVal cidade As String, _
                           ByVal uf As String, _
                           ByVal cep As String, _
                           ByVal contribuinte_vendedor As Integer, _
                           ByVal valor_transacao As Decimal, _
                           ByVal valor_financiado As Decimal, _
                           ByVal valor_proporcional As Decimal, _
                           ByVal valor_recolher As Decimal, _
                           ByVal tipo_financiamento As String, _
                           ByVal data_transacao As DateTime, _
                           ByVal tipo_instrumento As Integer, _
                           ByVal totalidade_imovel As Integer, _
                           ByVal intermediacao As Integer, _
                           ByVal codigo_cartorio As String, _
                           ByVal matricula As String, _
                           ByVal alqueires As Decimal, _
                           ByVal hectares As Decimal, _
                           ByVal valor_venal As Decimal, _
                           ByVal valor_venal_instrumento As Decimal, _
                           ByVal incra As String, _
                           ByVal contribuinte_comprador As Integer, _
                           ByVal vendedor As String, _
                           ByVal dados_imovel As String, _
                           ByVal valor_corretagem As Decimal, _
                           ByVal bairro_imovel As String, _
                           ByVal aliquota_instrumento As Decimal, _
                           ByVal aliquota_finan As Decimal, _
                           ByVal aliquota_naofinan As Decimal)

        Dim comando = New SqlCommand("", conn)
        Dim lastid As Integer = 0
        Try
            comando.CommandText = "INSERT INTO tb_itbi(tipo_itbi,cadastro,natureza_transacao,logradouro,numero,complemento,cidade,uf,cep,contribuinte_vendedor,valor_transacao,valor_financiado,valor_proporcional,valor_recolher,tipo_financiamento,data_transacao,tipo_instrumento,totalidade_imovel,intermediacao,codigo_cartorio,matricula,alqueires,hectares,valor_venal,valor_venal_instrumento,incra,contribuinte_comprador,vendedor,dados_imovel,valor_corretagem,bairro_imovel,data,usuario,aliquota_instrumento,aliquota_finan,aliquota_naofinan)" _
            & " VALUES (@tipo_itbi,@cadastro,@natureza_transacao,@logradouro,@numero,@complemento,@cidade,@uf,@cep,@contribuinte_vendedor,@valor_transacao,@valor_financiado,@valor_proporcional,@valor_recolher,@tipo_financiamento,@data_transacao,@tipo_instrumento,@totalidade_imovel,@intermediacao,@codigo_cartorio,@matricula,@alqueires,@hectares,@valor_venal,@valor_venal_instrumento,@incra,@contribuinte_comprador,@vendedor,@dados_imovel,@valor_corretagem,@bairro_imovel,@data,@usuario,@aliquota_instrumento,@aliquota_finan,@aliquota_naofinan)"
            comando.Parameters.Add("@tipo_itbi", SqlDbType.Int).Value = tipo_itbi
            comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            comando.Parameters.Add("@natureza_transacao", SqlDbType.Int).Value = natureza_transacao
            comando.Parameters.Add("@logradouro", SqlDbType.VarChar, 200).Value = logradouro
            comando.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
            comando.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
            comando.Parameters.Add("@cidade", SqlDbType.VarChar, 150).Value = cidade
            comando.Parameters.Add("@uf", SqlDbType.VarChar, 2).Value = uf
            comando.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
            comando.Parameters.Add("@contribuinte_vendedor", SqlDbType.Int).Value = contribuinte_vendedor
            comando.Parameters.Add("@valor_transacao", SqlDbType.Decimal).Value = valor_transacao
            comando.Parameters.Add("@valor_financiado", SqlDbType.Decimal).Value = valor_financiado
            comando.Parameters.Add("@valor_proporcional", SqlDbType.Decimal).Value = valor_proporcional
            comando.Parameters.Add("@valor_recolher", SqlDbType.Decimal).Value = valor_recolher
            ' An empty tipo_financiamento, codigo_cartorio or vendedor is stored as NULL. Any
            ' other text is converted to an integer by the Int parameter when the command runs.
            If tipo_financiamento = "" Then
                comando.Parameters.Add("@tipo_financiamento", SqlDbType.Int).Value = DBNull.Value
            Else
                comando.Parameters.Add("@tipo_financiamento", SqlDbType.Int).Value = tipo_financiamento
            End If
            ' SqlDbType.Date keeps only the calendar date of data_transacao. The separate @data
            ' parameter stores the full current timestamp of the entry.
            comando.Parameters.Add("@data_transacao", SqlDbType.Date).Value = data_transacao
            comando.Parameters.Add("@tipo_instrumento", SqlDbType.Int).Value = tipo_instrumento
            comando.Parameters.Add("@totalidade_imovel", SqlDbType.Int).Value = totalidade_imovel
            comando.Parameters.Add("@intermediacao", SqlDbType.Int).Value = intermediacao
            If codigo_cartorio = "" Then
                comando.Parameters.Add("@codigo_cartorio", SqlDbType.Int).Value = DBNull.Value
            Else
                comando.Parameters.Add("@codigo_cartorio", SqlDbType.Int).Value = codigo_cartorio
            End If
            comando.Parameters.Add("@matricula", SqlDbType.VarChar, 20).Value = matricula
            comando.Parameters.Add("@alqueires", SqlDbType.Decimal).Value = alqueires
            comando.Parameters.Add("@hectares", SqlDbType.Decimal).Value = hectares
            comando.Parameters.Add("@valor_venal", SqlDbType.Decimal).Value = valor_venal
            comando.Parameters.Add("@valor_venal_instrumento", SqlDbType.Decimal).Value = valor_venal_instrumento
            comando.Parameters.Add("@incra", SqlDbType.VarChar, 50).Value = incra
            comando.Parameters.Add("@contribuinte_comprador", SqlDbType.Int).Value = contribuinte_comprador
            If vendedor = "" Then
                comando.Parameters.Add("@vendedor", SqlDbType.Int).Value = DBNull.Value
            Else
                comando.Parameters.Add("@vendedor", SqlDbType.Int).Value = vendedor
            End If

            comando.Parameters.Add("@dados_imovel", SqlDbType.VarChar).Value = dados_imovel
            comando.Parameters.Add("@valor_corretagem", SqlDbType.Decimal).Value = valor_corretagem
            comando.Parameters.Add("@bairro_imovel", SqlDbType.VarChar, 150).Value = bairro_imovel
            comando.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            comando.Parameters.Add("@aliquota_instrumento", SqlDbType.Decimal).Value = aliquota_instrumento
            comando.Parameters.Add("@aliquota_finan", SqlDbType.Decimal).Value = aliquota_finan
            comando.Parameters.Add("@aliquota_naofinan", SqlDbType.Decimal).Value = aliquota_naofinan
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' ExecuteNonQuery returns the number of rows affected, 1 for a successful insert. Only
            ' then is the identity read, and lastid is replaced by the new guide number.
            lastid = comando.ExecuteNonQuery()
            If lastid > 0 Then
                ' fIdentity must run on the same open connection before Close, because @@IDENTITY
                ' belongs to the session that did the insert.
                lastid = fIdentity()
            End If
            conn.Close()
            Return lastid
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Updates only matricula and dados_imovel of an existing guide, leaving every other column
    ''' alone. It returns 1 when the statement ran and 0 on any error, whether or not a row matched.
    ''' </summary>
    Public Function Editar(ByVal numero_guia As Double, ByVal matricula As String, ByVal dados_imovel As String)
        Try
            Dim dt As New DataSet
            Dim cmdsql As String = ""
            cmdsql = "UPDATE tb_itbi SET matricula = @matricula, dados_imovel = @dados_imovel WHERE numero_guia = @numero_guia"
            Dim comando = New SqlCommand(cmdsql, conn)
            comando.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
            comando.Parameters.Add("@matricula", SqlDbType.VarChar).Value = matricula
            comando.Parameters.Add("@dados_imovel", SqlDbType.VarChar).Value = dados_imovel
            If conn.State = ConnectionState.Closed Then conn.Open()
            comando.ExecuteNonQuery()
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Writes a row to tb_itbi_alteracoes holding the guide number, the new matricula and property
    ''' data, the user and the change time supplied by the caller. It returns 1 when the statement
    ''' ran and 0 on error.
    ''' </summary>
    Public Function GravarTemporaria(ByVal numero_guia As Double, _
                                     ByVal matricula As String, _
                                     ByVal dados_imovel As String, _
                                     ByVal usuario As Integer, _
                                     ByVal data_alteracao As DateTime)

        Try
            Dim dt As New DataSet
            Dim cmdsql As String = ""
            cmdsql = "INSERT INTO tb_itbi_alteracoes (numero_guia, matricula, dados_imovel, usuario, data_alteracao) VALUES (@numero_guia, @matricula, @dados_imovel, @usuario, @data_alteracao)"
            Dim comando = New SqlCommand(cmdsql, conn)
            comando.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
            comando.Parameters.Add("@matricula", SqlDbType.VarChar).Value = matricula
            comando.Parameters.Add("@dados_imovel", SqlDbType.VarChar).Value = dados_imovel
            comando.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
            comando.Parameters.Add("@data_alteracao", SqlDbType.DateTime).Value = data_alteracao
            If conn.State = ConnectionState.Closed Then conn.Open()
            comando.ExecuteNonQuery()
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function fIdentity() As Integer
        Try
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(dt)
            Return Integer.Parse(dt.Tables(0).Rows(0).Item(0).ToString())
        Catch ex As Exception
            Return -99
        End Try

    End Function

    ''' <summary>
    ''' Fills the search grid with active guides, optionally filtered by guide number, buyer code or
    ''' both. Empty filter strings mean no filter.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal nguia As String, ByVal contribuinte As String)
        Try
            Dim DS As DataSet = New DataSet
            Dim SQL As String = ""
            If contribuinte = "" And nguia = "" Then
                ' The LEFT JOIN brings in the payment date of the financial row of system 10 whose
                ' seqsistema is the guide number and whose due date equals the transaction date.
                ' Pagamento is null when that row is missing or not yet paid.
                SQL = "SELECT tb1.numero_guia,tb1.data,tb1.data_transacao,case tb1.tipo_itbi when 0 then 'IPTU' WHEN 1 THEN 'RURAL' END  AS tipo,tb1.cadastro,tb1.contribuinte_comprador,tb2.nome,tb1.valor_recolher,tb5.pagamento FROM tb_itbi as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte_comprador = tb2.codigo LEFT JOIN tb_cadastro_financeiro as tb5 on tb1.numero_guia = tb5.seqsistema and tb1.data_transacao=tb5.vencimento and tb5.sistema=10 where not tb1.numero_guia is null"
            Else
                SQL = "SELECT tb1.numero_guia,tb1.data,tb1.data_transacao,case tb1.tipo_itbi when 0 then 'IPTU' WHEN 1 THEN 'RURAL' END  AS tipo,tb1.cadastro,tb1.contribuinte_comprador,tb2.nome,tb1.valor_recolher,tb5.pagamento FROM tb_itbi as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte_comprador = tb2.codigo LEFT JOIN tb_cadastro_financeiro as tb5 on tb1.numero_guia = tb5.seqsistema and tb1.data_transacao=tb5.vencimento and tb5.sistema=10 where not tb1.numero_guia is null"
                ' The base query already ends with a WHERE clause, so each filter is appended with
                ' "and". For example, nguia "152" with an empty contribuinte adds only "and
                ' tb1.numero_guia = @guia".
                If nguia <> "" Then SQL = SQL & " and tb1.numero_guia = @guia"
                If contribuinte <> "" Then SQL = SQL & " and tb1.contribuinte_comprador = @contribuinte"
            End If
            ' Excluded guides (see ExclusaoGuia) are always hidden, and the rows are sorted by
            ' entry date.
            SQL = SQL & " and tb1.data_exclusao is null order by tb1.data"
            Dim comando = New SqlCommand(SQL, conn)
            If nguia <> "" Then comando.Parameters.Add("@guia", SqlDbType.BigInt).Value = nguia
            If contribuinte <> "" Then comando.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da = New SqlDataAdapter(comando)
                ' Turning off EnforceConstraints lets the joined rows load without key checks. One
                ' guide can appear more than once when several financial rows match the join.
                DS.EnforceConstraints = False
                da.Fill(DS)
            Catch ex2 As OleDbException
                Throw New Exception("Erro BD : " & ex2.Message)
            Catch ex1 As Exception
                ' Other fill errors only show a message. With no table filled, DS.Tables(0) below
                ' then throws into the silent outer Catch, and the grid keeps its previous
                ' content.
                MsgBox(ex1.Message)
            Finally
                conn.Close()
                comando.Dispose()
            End Try
            grid.DataSource = DS
            grid.DataMember = DS.Tables(0).ToString
            ' Column indexes follow the SELECT order: guide, entry date, due (transaction) date,
            ' type, cadastro, buyer code, name, amount to pay, payment date.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 70
            grid.Columns(2).Width = 70
            grid.Columns(3).Width = 50
            grid.Columns(4).Width = 60
            grid.Columns(5).Width = 60
            grid.Columns(6).Width = 190
            grid.Columns(7).Width = 80
            grid.Columns(8).Width = 60
            grid.Columns(0).HeaderText = "Guia"
            grid.Columns(1).HeaderText = "Emissão"
            grid.Columns(2).HeaderText = "Vencimento"
            grid.Columns(3).HeaderText = "Tipo"
            grid.Columns(4).HeaderText = "Cadastro"
            grid.Columns(5).HeaderText = "Comprador"
            grid.Columns(6).HeaderText = "Nome"
            grid.Columns(7).HeaderText = "Valor"
            grid.Columns(8).HeaderText = "Pagamento"
        Catch ex1 As Exception
        End Try
    End Sub

End Class
