Partial Public Class dbSimulacaoAtu

    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Shared lookup state filled by the Busca* routines and read back by endereco_parcelado.
    ''' endereco_parcelado clears every field except cpf_cnpj and rg_inscrestadual, so those two
    ''' keep the previous lookup's values until a routine overwrites them.
    ''' </summary>
    Private cpf_cnpj As String = ""
    Private rg_inscrestadual As String = ""
    Private endereco As String = ""
    Private bairro As String = ""
    Private complemento As String = ""
    Private cidade As Integer = 0
    Private estado As Integer = 0
    Private cep As String = ""
    Private setor As String = ""
    Private quadra As String = ""
    Private lote As String = ""
    Private razao_social As String = ""
    Private wlei As String = ""

    'VARIÁVEIS PROVISÓRIAS
    Private wDesc_CorreParcto As Decimal = 0
    Private wDesc_MultaParcto As Decimal = 0
    Private wDesc_JurosParcto As Decimal = 0

    'valor corrigido no parcelado provisório
    Private parc_atraso_anuladesc As Integer = 0

#Region "059 - Leitura de dados"

    ''' <summary>
    ''' Builds one text line listing every detail row of agreement id, ordered by debt code, subdebt
    ''' code, year, month and installment. For example, a row with ano 2020, mes 3, parcela 1,
    ''' cddivida 5 and cdsubdivida 2 adds "2020/3/1/5/2 -- ". With no rows, only the header is
    ''' returned. Any failure returns "Erro" instead of a partial list.
    ''' </summary>
    Function LerParcelados(ByVal id As Double)

        Try
            Dim rec As System.Data.DataRow
            Dim wretorno As String = "Débitos: Ano/Mês/Parcela/D/SB: "
            Dim wdataset As New DataSet
            Dim wadapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_parcelamento_det where id = @id order by cddivida,cdsubdivida,ano,mes,parcela", conn)
            wadapter.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            wadapter.Fill(wdataset)
            ' Each row is appended with a trailing " -- ", so the text always ends with that
            ' separator when at least one row exists.
            For Each rec In wdataset.Tables(0).Rows
                wretorno = wretorno & rec.Item("ano").ToString & "/" & rec.Item("mes").ToString & "/" & rec.Item("parcela").ToString & "/" & rec.Item("cddivida").ToString & "/" & rec.Item("cdsubdivida").ToString & " -- "
            Next
            Return wretorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Produces the address reference text for an agreement by running one lookup that fills the
    ''' shared fields. sistema 1 reads water, 2 reads the property tax register for wkExercicio, 3
    ''' and 4 read the business registry, and 6 reads the taxpayer record. Any other sistema leaves
    ''' the fields empty, giving "Ref. Contrib\Imovel: End.:  - ".
    ''' </summary>
    Function endereco_parcelado(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As String)
        ' Resetting first keeps one agreement's address from leaking into the next text when a
        ' lookup finds nothing or fails partway.
        endereco = ""
        bairro = ""
        complemento = ""
        cidade = 0
        estado = 0
        cep = ""
        setor = ""
        quadra = ""
        lote = ""
        razao_social = ""


        Try
            ' seqsistema is converted to a number by the callee. A non-numeric value throws, and
            ' the Catch below turns that into an empty result.
            If seqsistema <> "" Then
                If sistema = 1 Then BuscaDadosAgua(seqsistema)
                If sistema = 2 Then BuscaDadosIptu(wkExercicio, seqsistema)
                If sistema = 3 Or sistema = 4 Then BuscaDadosFiscal(seqsistema)
            End If
            ' The taxpayer lookup is the only branch that runs without a seqsistema, and it
            ' rethrows its errors to the Catch here.
            If sistema = 6 Then BuscaContribuinteParc(contribuinte)
            ' Only the business registry lookup sets razao_social, so for the other systems the
            ' text ends with " - " and nothing after it.
            Return "Ref. Contrib\Imovel: End.: " & endereco & " - " & razao_social
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Disables the clear button and Button7 together. DesBloquear reverses this.
    ''' </summary>
    Sub Bloquear()
        FrmSimulacaoAtu.BtLimpar.Enabled = False
        FrmSimulacaoAtu.Button7.Enabled = False
    End Sub

    Sub DesBloquear()
        FrmSimulacaoAtu.BtLimpar.Enabled = True
        FrmSimulacaoAtu.Button7.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills the shared fields from the water connection record for cadastro, pulling the
    ''' taxpayer's document and RG through separate queries. If no row matches, Rows(0) throws and
    ''' the error is only shown in a message box. Any fields already assigned keep their values, and
    ''' the caller still builds its text.
    ''' </summary>
    Sub BuscaDadosAgua(ByVal cadastro As Double)

        Try
            Dim rec As System.Data.DataRow
            Dim wdataset As New DataSet
            Dim wadapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            wadapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            wadapter.Fill(wdataset)
            rec = wdataset.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(rec.Item("contribuinte"))
            rg_inscrestadual = BuscaRGContribuinte(rec.Item("contribuinte"))
            endereco = BuscaLogradouro(rec.Item("cod_logradouro")) & ", N.º " & rec.Item("numero").ToString
            bairro = rec.Item("bairro").ToString
            complemento = rec.Item("complemento").ToString
            ' cidade and estado are only overwritten when present, so otherwise they keep the 0
            ' set by endereco_parcelado.
            If Not IsDBNull(rec.Item("cidade")) Then cidade = rec.Item("cidade").ToString
            If Not IsDBNull(rec.Item("uf")) Then estado = rec.Item("uf").ToString
            cep = rec.Item("cep").ToString
            setor = rec.Item("cod_setor").ToString
            quadra = rec.Item("quadra").ToString
            lote = rec.Item("lote").ToString
            razao_social = ""
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the shared fields from the business registry record. Document and state registration
    ''' come from the taxpayer first and are then replaced by the registry's own values when those
    ''' columns are not null. Setor, quadra and lote are blanked because this record has no lot
    ''' data.
    ''' </summary>
    Sub BuscaDadosFiscal(ByVal cadastro As Double)
        Try
            Dim rec As System.Data.DataRow
            Dim wdataset As New DataSet
            Dim wadapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            wadapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            wadapter.Fill(wdataset)
            rec = wdataset.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(rec.Item("contribuinte"))

            If Not IsDBNull(rec.Item("cpfcnpj")) Then cpf_cnpj = rec.Item("cpfcnpj")

            rg_inscrestadual = BuscaRGContribuinte(rec.Item("contribuinte"))
            If Not IsDBNull(rec.Item("inscr_estadual")) Then rg_inscrestadual = rec.Item("inscr_estadual")

            endereco = BuscaLogradouro(rec.Item("logradouro")) & ", N.º " & rec.Item("numero").ToString
            bairro = rec.Item("bairro").ToString
            complemento = rec.Item("complemento").ToString
            If Not IsDBNull(rec.Item("cidade")) Then cidade = rec.Item("cidade")
            If Not IsDBNull(rec.Item("uf")) Then estado = rec.Item("uf")
            cep = rec.Item("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = rec.Item("razaosocial").ToString
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the shared fields from the property tax record for the given year and cadastro. There
    ''' is no Try here, so a missing row or a conversion error propagates to the caller. In
    ''' endereco_parcelado, that ends in an empty result.
    ''' </summary>
    Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)

        Dim rec As System.Data.DataRow
        Dim wdataset As New DataSet
        Dim wadapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        wadapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        wadapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        wadapter.Fill(wdataset)

        rec = wdataset.Tables(0).Rows(0)
        cpf_cnpj = BuscaCPFCNPJContribuinte(rec.Item("contribuinte"))
        rg_inscrestadual = BuscaRGContribuinte(rec.Item("contribuinte"))
        ' The street code is passed as text and converted to the Integer parameter of
        ' BuscaLogradouro. An empty code fails that conversion.
        endereco = BuscaLogradouro(rec.Item("codigo_logradouro").ToString) & ", N.º " & rec.Item("numero").ToString
        ' bairro is only assigned when the column holds a value, otherwise it keeps what it had
        ' before.
        If Not IsDBNull(rec.Item("bairro")) Then
            bairro = rec.Item("bairro").ToString
        End If
        complemento = rec.Item("complemento").ToString
        If Not IsDBNull(rec.Item("cidade")) Then cidade = rec.Item("cidade").ToString
        If Not IsDBNull(rec.Item("uf")) Then estado = rec.Item("uf").ToString
        setor = rec.Item("codigo_setor").ToString
        quadra = rec.Item("quadra").ToString
        lote = rec.Item("lote_inscricao").ToString
        razao_social = ""
    End Sub

    ''' <summary>
    ''' Returns the active taxpayer's name, or "" when the name is null. It returns "Erro" when no
    ''' active row matches, since Rows(0) throws. Taxpayers with dt_exclusao set are treated as
    ''' missing.
    ''' </summary>
    Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim rec As System.Data.DataRow
            Dim retorno As String = ""
            Dim wdataset As New DataSet
            Dim wadapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            wadapter.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            wadapter.Fill(wdataset)
            rec = wdataset.Tables(0).Rows(0)
            If Not IsDBNull(rec.Item("nome")) Then retorno = rec.Item("nome").ToString
            Return retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the active taxpayer's document number. A non-empty CNPJ takes precedence over the
    ''' CPF. For example, a CPF of "A" with an empty CNPJ returns "A", while a CNPJ of "B" returns
    ''' "B". A missing taxpayer or any error yields "".
    ''' </summary>
    Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim rec As System.Data.DataRow
            Dim retorno As String = ""
            Dim wdataset As New DataSet
            Dim wadapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            wadapter.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            wadapter.Fill(wdataset)
            rec = wdataset.Tables(0).Rows(0)
            If Not IsDBNull(rec.Item("cpf")) Then retorno = rec.Item("cpf").ToString
            ' And evaluates both sides. This still works on DBNull, because DBNull.ToString gives
            ' "" and that side is then false.
            If Not IsDBNull(rec.Item("cnpj")) And rec.Item("cnpj").ToString <> "" Then retorno = rec.Item("cnpj").ToString
            Return retorno
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the active taxpayer's RG, or "" when it is null, missing or the query fails.
    ''' </summary>
    Function BuscaRGContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim rec As System.Data.DataRow
            Dim retorno As String = ""
            Dim wdataset As New DataSet
            Dim wadapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            wadapter.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            wadapter.Fill(wdataset)
            rec = wdataset.Tables(0).Rows(0)
            If Not IsDBNull(rec.Item("rg")) Then retorno = rec.Item("rg").ToString
            Return retorno
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills the shared fields straight from the taxpayer record, for agreements made under sistema
    ''' 6. The street is taken as stored text rather than looked up by code. Errors are rethrown so
    ''' endereco_parcelado's Catch returns an empty text.
    ''' </summary>
    Sub BuscaContribuinteParc(ByVal Contribuinte As Integer)
        Try
            Dim rec As System.Data.DataRow
            Dim wdataset As New DataSet
            Dim wadapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            wadapter.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            wadapter.Fill(wdataset)
            rec = wdataset.Tables(0).Rows(0)
            ' RG and CPF are only assigned when not null, so otherwise the values from an earlier
            ' lookup remain.
            If Not IsDBNull(rec.Item("rg")) Then rg_inscrestadual = rec.Item("rg").ToString
            If Not IsDBNull(rec.Item("cpf")) Then cpf_cnpj = rec.Item("cpf").ToString
            If Not IsDBNull(rec.Item("cnpj")) And rec.Item("cnpj").ToString <> "" Then cpf_cnpj = rec.Item("cnpj").ToString
            endereco = rec.Item("logradouro").ToString & ", N.º " & rec.Item("numero").ToString
            bairro = rec.Item("bairro").ToString
            complemento = rec.Item("complemento").ToString
            cidade = rec.Item("cidade").ToString
            estado = rec.Item("uf").ToString
            cep = rec.Item("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = ""
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Resolves an active street code to its name. It returns "" for a null name and "Erro" when
    ''' the code is missing or the query fails. Callers append the number directly, so a missing
    ''' street reads like "Erro, N.º 12".
    ''' </summary>
    Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim rec As System.Data.DataRow
            Dim retorno As String = ""
            Dim wdataset As New DataSet
            Dim wadapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            wadapter.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            wadapter.Fill(wdataset)
            rec = wdataset.Tables(0).Rows(0)
            If Not IsDBNull(rec.Item("nome")) Then retorno = rec.Item("nome").ToString
            Return retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Locks the item grid and the clear button. BtLimpar is also toggled by Bloquear/DesBloquear,
    ''' so whichever pair runs last decides its state.
    ''' </summary>
    Sub Trava()
        FrmSimulacaoAtu.GridItens.Enabled = False
        FrmSimulacaoAtu.BtLimpar.Enabled = False
    End Sub

    Sub DesTrava()
        FrmSimulacaoAtu.GridItens.Enabled = True
        FrmSimulacaoAtu.BtLimpar.Enabled = True
    End Sub

#End Region


    ''' <summary>
    ''' Returns the simulation form to its starting state: due date today, no taxpayer, empty
    ''' filters, all money boxes at "0,00", an empty item grid and the current-debt option
    ''' unchecked.
    ''' </summary>
    Sub Limpar()
        FrmSimulacaoAtu.TxtVencimento.Value = Now
        FrmSimulacaoAtu.TxtContribuinte.Text = ""
        FrmSimulacaoAtu.CmbContribuinte.SelectedValue = -1
        ' Users flagged for water only get system 1 fixed with the combo locked. The Else branch
        ' clears the selection with -1 but does not re-enable the combo.
        If wkUsuarioAgua = "Sim" Then
            FrmSimulacaoAtu.CmbSistema.SelectedValue = 1
            FrmSimulacaoAtu.CmbSistema.Enabled = False
        Else
            FrmSimulacaoAtu.CmbSistema.SelectedValue = -1
        End If
        FrmSimulacaoAtu.TxtCadastro.Text = ""
        FrmSimulacaoAtu.TxtCadastroFinal.Text = ""
        FrmSimulacaoAtu.TxtAno.Text = ""
        FrmSimulacaoAtu.TxtAnoFinal.Text = ""
        FrmSimulacaoAtu.TxtMes.Text = ""
        FrmSimulacaoAtu.TxtParcela.Text = ""
        FrmSimulacaoAtu.TxtCodDivida.Text = ""
        FrmSimulacaoAtu.TxtCodSubDivida.Text = ""
        ' Amounts are written in the comma-decimal format the form displays.
        FrmSimulacaoAtu.TxtValor.Text = "0,00"
        FrmSimulacaoAtu.TxtCorrecao.Text = "0,00"
        FrmSimulacaoAtu.TxtMulta.Text = "0,00"
        FrmSimulacaoAtu.TxtJuros.Text = "0,00"
        FrmSimulacaoAtu.TxtVlDesc.Text = "0,00"
        FrmSimulacaoAtu.TxtHonorario.Text = "0,00"
        FrmSimulacaoAtu.TxtValorCorrigido.Text = "0,00"

        FrmSimulacaoAtu.GridItens.Rows.Clear()

        FrmSimulacaoAtu.TxtDesconto.Text = "0,00"
        FrmSimulacaoAtu.txtprimeira.Text = ""
        FrmSimulacaoAtu.txtvalor_desconto.Text = "0,00"
        FrmSimulacaoAtu.TxtCorrecao_Original.Text = "0,00"
        FrmSimulacaoAtu.TxtMulta_Original.Text = "0,00"
        FrmSimulacaoAtu.TxtJuros_Original.Text = "0,00"

        FrmSimulacaoAtu.TxtValorLimite.Text = 0

        FrmSimulacaoAtu.ChCorrente.Checked = False

    End Sub

    ''' <summary>
    ''' Binds the taxpayer combo to all active taxpayers sorted by name, showing nome and keeping
    ''' codigo as the value. Errors are swallowed, so on failure the combo simply stays unbound.
    ''' </summary>
    Sub AlimentaContribuinte()

        Try
            Dim adapter As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dataset As New DataSet
            adapter.Fill(dataset)
            FrmSimulacaoAtu.CmbContribuinte.DataSource = dataset.Tables(0).DefaultView
            FrmSimulacaoAtu.CmbContribuinte.DisplayMember = "nome"
            FrmSimulacaoAtu.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Binds the system combo to every system, showing "codigo - descricao". For example, code 2
    ''' shows as "2 - " followed by its description. CAST to varchar(max) keeps the whole
    ''' description. Errors are swallowed.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            Dim adapter As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim dataset As New DataSet
            adapter.Fill(dataset)
            FrmSimulacaoAtu.CmbSistema.DataSource = dataset.Tables(0).DefaultView
            FrmSimulacaoAtu.CmbSistema.DisplayMember = "coluna12"
            FrmSimulacaoAtu.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns "Erro" when no active taxpayer has this code and "" when one exists. There is no
    ''' Try, so connection or query errors reach the caller.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Integer)
        Dim comando As New SqlClient.SqlCommand("", conn)
        Dim quantidade As Integer = 0
        comando.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null and codigo = @codigo"
        comando.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        comando.Connection = conn
        ' The connection is opened only if it is closed, but it is closed afterwards in every
        ' case.
        If conn.State = ConnectionState.Closed Then conn.Open()
        quantidade = comando.ExecuteScalar
        conn.Close()
        If quantidade = 0 Then Return "Erro"
        Return ""
    End Function

    ''' <summary>
    ''' Returns "S" when installment parameters exist for the year and "" when they do not. A failed
    ''' query also returns "", so callers cannot tell the two apart.
    ''' </summary>
    Function VerificaParametros(ByVal exercicio As Integer)
        Try
            Dim comando As New SqlClient.SqlCommand("", conn)
            Dim quantidade As Integer = 0
            comando.CommandText = "Select count(*) from tb_parcelamento_parametros where exercicio = @exercicio"
            comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            quantidade = comando.ExecuteScalar
            conn.Close()
            If quantidade = 0 Then
                Return ""
            End If
            Return "S"
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns "S" only when the year's general parameters have water-bill installment agreements
    ''' set to 'Sim'. It returns "" otherwise, including on error.
    ''' </summary>
    Function VerificaParametrosFaturaAgua(ByVal exercicio As Integer)
        Try
            Dim comando As New SqlClient.SqlCommand("", conn)
            Dim quantidade As Integer = 0
            comando.CommandText = "Select count(*) from tb_parametros where exercicio = @exercicio and parcelamento_fatura_agua = 'Sim'"
            comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            quantidade = comando.ExecuteScalar
            conn.Close()
            If quantidade = 0 Then
                Return ""
            End If
            Return "S"
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Finds the taxpayer code linked to a record. System 2 uses the property tax register for
    ''' wkExercicio, and every other system uses tb_cadastro_financeiro by sistema and seqsistema.
    ''' It returns 0 when nothing matches and uses the first row when several do.
    ''' </summary>
    Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim wcontribuinte As Integer = 0
        Dim wdataset As New DataSet
        Dim wadapter As SqlClient.SqlDataAdapter
        Dim rec As System.Data.DataRow
        Dim wretorno As String = ""
        If sistema = 2 Then
            wadapter = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            wadapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = wkExercicio
            wadapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            wadapter = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            wadapter.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            wadapter.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If
        wadapter.Fill(wdataset)
        If wdataset.Tables(0).Rows.Count > 0 Then
            rec = wdataset.Tables(0).Rows(0)
            wcontribuinte = rec.Item("contribuinte").ToString
        End If
        Return wcontribuinte
    End Function

End Class
