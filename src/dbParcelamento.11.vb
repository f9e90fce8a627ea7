' Data-access and form-state helpers for the installment screen. Query methods read SQL Server
' tables through the shared connection conn using parameterized adapters or commands, and return
' strings, decimals or counts, falling back to "Erro", "" or 0 when an exception is caught.
' endereco_parcelado clears the shared address fields, then dispatches on sistema to a BuscaDados
' method or to BuscaContribuinteParc, which refill them, so callers should read those fields only
' after that call. The remaining subs enable, disable, reset or bind controls on FrmParcelamento.
Partial Public Class dbParcelamento

    Dim wDesc_CorreParcto As Decimal = 0.0
    Dim wDesc_MultaParcto As Decimal = 0.0
    Dim wDesc_JurosParcto As Decimal = 0.0

    ''' <summary>
    ''' Builds a one-line summary of every detail row of installment id. Each row appends
    ''' ano/mes/parcela/cddivida/cdsubdivida followed by " -- ", in the ORDER BY sequence, so rows
    ''' of the same debt and subdebt sit together. For example, a row 2020, 3, 1, 5, 2 adds
    ''' "2020/3/1/5/2 -- ". With no rows only the prefix comes back, and any exception returns
    ''' "Erro".
    ''' </summary>
    Public Function LerParcelados(ByVal id As Double)
        Try
            Dim wConsulta As String = "Débitos: Ano/Mês/Parcela/D/SB: "
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_parcelamento_det where id = @id order by cddivida,cdsubdivida,ano,mes,parcela", conn)
            ' The parameter is typed Int, so id must fit an integer even though it arrives as a
            ' Double.
            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            da.Fill(ds)
            Dim dr As DataRow
            For Each dr In ds.Tables(0).Rows
                wConsulta = wConsulta & dr("ano").ToString & "/" & dr("mes").ToString & "/" & dr("parcela").ToString & "/" & dr("cddivida").ToString & "/" & dr("cdsubdivida").ToString & " -- "
            Next

            Return wConsulta
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Reads valor_honorarios_porc for the exercicio and returns 0 when the column is NULL. A
    ''' missing exercicio row makes Rows(0) throw, and the catch also returns 0, so callers cannot
    ''' tell "no parameters" from "zero percent".
    ''' </summary>
    Public Function BuscaValorHonorarios(ByVal exercicio As Integer)
        Dim wHonorariosPorc As Decimal = 0.0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select valor_honorarios_porc from  tb_parametros where exercicio = @exercicio", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If (Not IsDBNull(dr.Item("valor_honorarios_porc"))) Then
                wHonorariosPorc = CDec(dr.Item("valor_honorarios_porc"))
            End If
            Return wHonorariosPorc
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Counts tb_parametros rows for the exercicio whose honorarios_dam is 'Sim', so a nonzero
    ''' result means the flag is on. Any error returns 0, the same as the flag being off.
    ''' </summary>
    Public Function VerificaHonorariosDam(ByVal exercicio As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_parametros where exercicio = @exercicio and honorarios_dam = 'Sim'"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Connection = conn
            ' Opens only when the connection is closed and closes it after the scalar, so conn is
            ' left closed. The adapter-based methods instead let Fill open and close the
            ' connection themselves.
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim ERG As Integer = cmd.ExecuteScalar
            conn.Close()
            Return ERG
        Catch ex As Exception
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Returns a label made of the looked-up address and razao_social. As a side effect it leaves
    ''' the shared address, document and lot fields set by whichever lookup ran.
    ''' </summary>
    Public Function endereco_parcelado(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As String)
        'resgatando o logradouro/complemento do contribuinte cadastrado ou dados do sistema

        endereco = ""
        ' Resetting every shared field first stops values from an earlier lookup leaking in when
        ' no branch matches. Note that cidade and estado are reset to 0, not to "".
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
            ' An empty seqsistema skips the registry lookups, while sistema 6 is checked
            ' separately and uses contribuinte either way. If nothing runs, the label is only the
            ' separators: "Ref. Contrib\Imovel: End.:  - ".
            If seqsistema <> "" Then
                ' seqsistema is a String passed to Double parameters, so it is converted
                ' implicitly. A non-numeric value throws here, before the callee's own Try, and
                ' the catch below returns "".
                If sistema = 1 Then BuscaDadosAgua(seqsistema)
                ' Uses the global wkExercicio as the year. BuscaDadosIptu has no Try, so its
                ' failures land in this catch and the method returns "".
                If sistema = 2 Then BuscaDadosIptu(wkExercicio, seqsistema)
                If sistema = 3 Or sistema = 4 Then BuscaDadosFiscal(seqsistema)
            End If
            If sistema = 6 Then BuscaContribuinteParc(contribuinte)

            Return "Ref. Contrib\Imovel: End.: " & endereco & " - " & razao_social
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Bloquear disables five action buttons and DesBloquear re-enables exactly the same five.
    ''' Trava and DesTrava toggle a different set.
    ''' </summary>
    Public Sub Bloquear()
        FrmParcelamento.BtLimpar.Enabled = False
        FrmParcelamento.Button2.Enabled = False
        FrmParcelamento.Button4.Enabled = False
        FrmParcelamento.Button7.Enabled = False
        FrmParcelamento.BtConfirma.Enabled = False
    End Sub
    Public Sub DesBloquear()
        FrmParcelamento.BtLimpar.Enabled = True
        FrmParcelamento.Button2.Enabled = True
        FrmParcelamento.Button4.Enabled = True
        FrmParcelamento.Button7.Enabled = True
        FrmParcelamento.BtConfirma.Enabled = True
    End Sub
    ''' <summary>
    ''' Fills the shared fields from the tb_cadlig_agua row for cadastro. With no row, Rows(0)
    ''' throws, a message box shows the error, and the fields keep whatever they held before.
    ''' </summary>
    Sub BuscaDadosAgua(ByVal cadastro As Double)

        Try
            Dim ds As New DataSet
            'busca dados no cadastro de lig. de agua
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)

            Dim dr As DataRow = ds.Tables(0).Rows(0)
            ' The contribuinte column value is converted to the Integer parameter of the
            ' contributor lookups, which return "" when nothing is found.
            cpf_cnpj = BuscaCPFCNPJContribuinte(dr.Item("contribuinte"))
            rg_inscrestadual = BuscaRGContribuinte(dr.Item("contribuinte"))
            ' BuscaLogradouro returns "Erro" for an unknown code, so endereco can read "Erro, N.º
            ' 12".
            endereco = BuscaLogradouro(dr.Item("cod_logradouro")) & ", N.º " & dr.Item("numero").ToString
            bairro = dr.Item("bairro").ToString
            complemento = dr.Item("complemento").ToString
            ' cidade and estado change only when the column is not NULL. Otherwise they keep their
            ' prior value, which is 0 after endereco_parcelado's reset.
            If (Not IsDBNull(dr.Item("cidade"))) Then cidade = dr.Item("cidade").ToString
            If (Not IsDBNull(dr.Item("uf"))) Then estado = dr.Item("uf").ToString
            cep = dr.Item("cep").ToString
            setor = dr.Item("cod_setor").ToString
            quadra = dr.Item("quadra").ToString
            lote = dr.Item("lote").ToString
            razao_social = ""
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Same pattern as BuscaDadosAgua but reads tb_cadastro_fiscal. The contributor's document
    ''' numbers serve as defaults, and the fiscal record's own values override them when present.
    ''' </summary>
    Sub BuscaDadosFiscal(ByVal cadastro As Double)

        Try
            Dim ds As New DataSet
            'busca dados no cadastro fiscal
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)

            Dim dr As DataRow = ds.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(dr.Item("contribuinte"))
            ' This override happens after the contributor lookup, so a non-NULL cpfcnpj on the
            ' fiscal record wins. The same ordering applies to inscr_estadual below.
            If (IsDBNull(dr.Item("cpfcnpj"))) = False Then cpf_cnpj = dr.Item("cpfcnpj")
            rg_inscrestadual = BuscaRGContribuinte(dr.Item("contribuinte"))
            If (IsDBNull(dr.Item("inscr_estadual"))) = False Then rg_inscrestadual = dr.Item("inscr_estadual")
            endereco = BuscaLogradouro(dr.Item("logradouro")) & ", N.º " & dr.Item("numero").ToString
            bairro = dr.Item("bairro").ToString
            complemento = dr.Item("complemento").ToString
            If (Not IsDBNull(dr.Item("cidade"))) Then cidade = dr.Item("cidade")
            If (Not IsDBNull(dr.Item("uf"))) Then estado = dr.Item("uf")
            cep = dr.Item("cep").ToString
            ' Fiscal records carry no lot data, so setor, quadra and lote are blanked while
            ' razao_social comes from the record.
            setor = ""
            quadra = ""
            lote = ""
            razao_social = dr.Item("razaosocial").ToString

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Reads the tb_cadastro_iptu row for the given year and cadastro. It has no Try, so a missing
    ''' row or failed query propagates to the caller.
    ''' </summary>
    Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)

        Dim ds As New DataSet
        'BUSCA DADOS CADASTRO IPTU
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.Fill(ds)
        Dim dr As DataRow = ds.Tables(0).Rows(0)

        cpf_cnpj = BuscaCPFCNPJContribuinte(dr.Item("contribuinte"))
        rg_inscrestadual = BuscaRGContribuinte(dr.Item("contribuinte"))
        ' codigo_logradouro is turned into text and then implicitly converted to the Integer
        ' parameter of BuscaLogradouro.
        endereco = BuscaLogradouro(dr.Item("codigo_logradouro").ToString) & ", N.º " & dr.Item("numero").ToString
        ' bairro is set only when not NULL. cep is never assigned here, so it keeps its previous
        ' value, which is "" after the reset.
        If (Not IsDBNull(dr.Item("bairro"))) Then bairro = dr.Item("bairro").ToString
        complemento = dr.Item("complemento").ToString
        If (Not IsDBNull(dr.Item("cidade"))) Then cidade = dr.Item("cidade").ToString
        If (Not IsDBNull(dr.Item("uf"))) Then estado = dr.Item("uf").ToString
        setor = dr.Item("codigo_setor").ToString
        quadra = dr.Item("quadra").ToString
        lote = dr.Item("lote_inscricao").ToString
        razao_social = ""
    End Sub

    ''' <summary>
    ''' Returns the name of an active contributor (dt_exclusao NULL). A NULL name gives "", while a
    ''' missing or excluded contributor makes Rows(0) throw and returns "Erro".
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)   'AJUSTES - em 09052012
        Try
            Dim RTN As String = ""
            Dim ds As DataSet = New DataSet
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)

            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If (Not IsDBNull(dr.Item("nome"))) Then
                RTN = dr.Item("nome").ToString
            End If
            Return RTN

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' cpf is taken first and a non-empty cnpj replaces it. A row with cpf set and cnpj empty
    ''' therefore returns the cpf. Errors and missing contributors return "".
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Integer)   'AJUSTES - em 09052012
        Try
            Dim RTN As String = ""
            Dim ds As DataSet = New DataSet
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)

            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If (Not IsDBNull(dr.Item("cpf"))) Then
                RTN = dr.Item("cpf").ToString
            End If
            ' And does not short-circuit, so ToString runs even on NULL. DBNull.ToString gives "",
            ' so this does not fail.
            If (Not IsDBNull(dr.Item("cnpj"))) And dr.Item("cnpj").ToString <> "" Then
                RTN = dr.Item("cnpj").ToString
            End If
            Return RTN

        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Returns the active contributor's rg, with "" for NULL, a missing row or any error.
    ''' </summary>
    Public Function BuscaRGContribuinte(ByVal Contribuinte As Integer)   'AJUSTES - em 09052012
        Try
            Dim RTN As String = ""
            Dim ds As DataSet = New DataSet
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)

            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If (Not IsDBNull(dr.Item("rg"))) Then
                RTN = dr.Item("rg").ToString
            End If
            Return RTN

        Catch ex As Exception
            Return ""
        End Try

    End Function


    'modificado'
    Public Function BuscaTipoPessoa(ByVal Contribuinte As Integer)   'AJUSTES - em 09052012
        ' A NULL or empty pessoa is turned into "F", so only the error path, such as a missing
        ' contributor, returns "".
        Try
            Dim RTN As String = ""
            Dim ds As DataSet = New DataSet
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select pessoa from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)

            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If (Not IsDBNull(dr.Item("pessoa"))) Then
                RTN = dr.Item("pessoa").ToString
            Else
                RTN = ""
            End If
            If RTN = "" Then RTN = "F"  'modificado

            Return RTN

        Catch ex As Exception
            Return ""
        End Try

    End Function

    'cpf/cnpj/rg/inscr. estadual/nome do contribuinte'
    Public Sub BuscaContribuinteParc(ByVal Contribuinte As Integer)   'AJUSTES - em 09052012
        ' Fills the shared fields straight from tb_contribuinte. Unlike the other lookups it
        ' rethrows, so inside endereco_parcelado a missing contributor yields the "" label.
        Try
            Dim ds As DataSet = New DataSet
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)

            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If (Not IsDBNull(dr.Item("rg"))) Then
                rg_inscrestadual = dr.Item("rg").ToString
            End If
            If (Not IsDBNull(dr.Item("cpf"))) Then
                cpf_cnpj = dr.Item("cpf").ToString
            End If
            ' cnpj overrides cpf when non-empty, with the same rule as BuscaCPFCNPJContribuinte.
            If (Not IsDBNull(dr.Item("cnpj"))) And dr.Item("cnpj").ToString <> "" Then
                cpf_cnpj = dr.Item("cnpj").ToString
            End If
            ' logradouro is used as stored text here; it is not looked up through BuscaLogradouro
            ' as in the registry methods.
            endereco = dr.Item("logradouro").ToString & ", N.º " & dr.Item("numero").ToString
            bairro = dr.Item("bairro").ToString
            complemento = dr.Item("complemento").ToString
            ' cidade and estado are assigned without NULL checks, and NULL becomes "" through
            ' ToString.
            cidade = dr.Item("cidade").ToString
            estado = dr.Item("uf").ToString
            cep = dr.Item("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = ""

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Returns the active street name for codigo. A missing row or any error gives "Erro", and a
    ''' NULL name gives "".
    ''' </summary>
    Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim RTN As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If (Not IsDBNull(dr.Item("nome"))) Then
                RTN = dr.Item("nome").ToString
            End If
            Return RTN
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function


    ''' <summary>
    ''' Trava disables the item grid, the installment-count box and the Limpar and Confirma buttons.
    ''' DesTrava restores the same four.
    ''' </summary>
    Sub Trava()
        FrmParcelamento.GridItens.Enabled = False
        FrmParcelamento.TxtQtdParcela.Enabled = False
        FrmParcelamento.BtLimpar.Enabled = False
        FrmParcelamento.BtConfirma.Enabled = False
    End Sub
    Sub DesTrava()
        FrmParcelamento.GridItens.Enabled = True
        FrmParcelamento.TxtQtdParcela.Enabled = True
        FrmParcelamento.BtLimpar.Enabled = True
        FrmParcelamento.BtConfirma.Enabled = True
    End Sub
    ''' <summary>
    ''' Resets the installment form to its empty state: the due date becomes now, monetary boxes
    ''' hold comma-decimal "0,00" text and the item grid is emptied.
    ''' </summary>
    Sub Limpar()
        FrmParcelamento.TxtVencimento.Value = Now
        FrmParcelamento.TxtContribuinte.Text = ""
        FrmParcelamento.CmbContribuinte.SelectedValue = -1
        ' When wkUsuarioAgua is "Sim", the system combo is fixed to value 1 and locked. Otherwise
        ' it is cleared with -1 and its Enabled state is not changed.
        If wkUsuarioAgua = "Sim" Then
            FrmParcelamento.CmbSistema.SelectedValue = 1
            FrmParcelamento.CmbSistema.Enabled = False
        Else
            FrmParcelamento.CmbSistema.SelectedValue = -1
        End If
        FrmParcelamento.TxtCadastro.Text = ""
        FrmParcelamento.TxtCadastroFinal.Text = ""
        FrmParcelamento.TxtAno.Text = ""
        FrmParcelamento.TxtAnoFinal.Text = ""
        FrmParcelamento.TxtMes.Text = ""
        FrmParcelamento.TxtParcela.Text = ""
        FrmParcelamento.TxtCodDivida.Text = ""
        FrmParcelamento.TxtCodSubDivida.Text = ""
        FrmParcelamento.TxtValor.Text = "0,00"
        FrmParcelamento.TxtCorrecao.Text = "0,00"
        FrmParcelamento.TxtMulta.Text = "0,00"
        FrmParcelamento.TxtJuros.Text = "0,00"
        FrmParcelamento.TxtVlDesc.Text = "0,00"
        FrmParcelamento.TxtHonorario.Text = "0,00"
        FrmParcelamento.TxtValorCorrigido.Text = "0,00"
        FrmParcelamento.GridItens.Rows.Clear()
        FrmParcelamento.TxtDesconto.Text = "0,00"
        FrmParcelamento.txtprimeira.Text = ""
        FrmParcelamento.txtvalor_desconto.Text = "0,00"

        'adição cmb
        FrmParcelamento.TxtCorrecao_Original.Text = "0,00"
        FrmParcelamento.TxtMulta_Original.Text = "0,00"
        FrmParcelamento.TxtJuros_Original.Text = "0,00"
        ' The integer 0 is converted to the text "0", without the "0,00" format used by the other
        ' boxes.
        FrmParcelamento.TxtValorLimite.Text = 0
        FrmParcelamento.ChCorrente.Checked = False
        FrmParcelamento.TxtVlrEntrada.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Binds the combo to active contributors sorted by name, showing nome and using codigo as the
    ''' value. Errors are swallowed, which leaves the combo unbound.
    ''' </summary>
    Sub AlimentaContribuinte()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            FrmParcelamento.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmParcelamento.CmbContribuinte.DisplayMember = "nome"
            FrmParcelamento.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Binds the system combo to tb_sistemas, showing "codigo - descricao" and using codigo as the
    ''' value. Errors are swallowed.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            ' A cast to varchar(max) keeps the whole description in the list.
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            FrmParcelamento.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmParcelamento.CmbSistema.DisplayMember = "coluna12"
            FrmParcelamento.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no active contributor has this codigo and "" otherwise. It has no Try,
    ''' so connection or query failures reach the caller.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null and codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim ERG As Integer = cmd.ExecuteScalar
        conn.Close()
        If ERG = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function


End Class
