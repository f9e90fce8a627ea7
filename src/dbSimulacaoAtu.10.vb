' Database and form helpers for the installment simulation screen, working through the shared
' connection conn and the default instance FrmSimulacaoAtu. endereco_parcelado resets the private
' address fields below and then, depending on the system code, calls exactly one of the
' BuscaDados* or BuscaContribuinteParc loaders, which overwrite those fields from one table row.
' Its result is built from endereco and razao_social. The other members fill the contributor and
' system combos, clear or lock form controls, list a parcelled agreement's debts, and count rows
' to check that a contributor or parameter set exists. Most lookups read Rows(0), so an empty
' result throws and each method's Catch, or its caller's, decides the outcome.
Imports System.Data.SqlClient
Partial Public Class dbSimulacaoAtu
    ''' <summary>
    ''' Shared scratch state written by the loaders and read by endereco_parcelado; every loader
    ''' call overwrites it, so values only describe the last record loaded.
    ''' </summary>
    Private cpf_cnpj As String = "", rg_inscrestadual As String = "", endereco As String = "", bairro As String = "", complemento As String = ""
    ''' <summary>
    ''' cidade and estado are Integer, so the cidade and uf columns must convert to numbers when
    ''' assigned, or the assignment throws inside the loader's Try.
    ''' </summary>
    Private cidade As Integer = 0, estado As Integer = 0, cep As String = "", setor As String = "", quadra As String = "", lote As String = "", razao_social As String = ""

    ''' <summary>
    ''' Returns a one-line list of the agreement's debt rows, e.g. "Débitos: Ano/Mês/Parcela/D/SB:
    ''' 2020/3/1/10/2 -- " for one row; with no rows only the prefix is returned, and any database
    ''' error yields "Erro".
    ''' </summary>
    Public Function LerParcelados(ByVal id As Double)
        Try
            Dim wretorno As String = "Débitos: Ano/Mês/Parcela/D/SB: "
            Dim ds As New DataSet
            ' The sort order by debt, subdebt, year, month and installment fixes the order of the
            ' entries in the text; Fill opens and closes conn itself when it is closed.
            Dim da As New SqlDataAdapter("Select * from tb_parcelamento_det where id = @id order by cddivida,cdsubdivida,ano,mes,parcela", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                ' Each entry ends with " -- ", so the string always ends with that separator when
                ' at least one row exists.
                wretorno += row("ano").ToString & "/" & row("mes").ToString & "/" & row("parcela").ToString & "/" & row("cddivida").ToString & "/" & row("cdsubdivida").ToString & " -- "
            Next
            Return wretorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Builds the "Ref. Contrib\Imovel" text for one agreement by choosing a loader from the system
    ''' code; an unmatched code, or an empty seqsistema for codes 1 to 4, leaves the cleared fields
    ''' and gives "Ref. Contrib\Imovel: End.:  - ".
    ''' </summary>
    Public Function endereco_parcelado(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As String)
        ' Clearing first keeps data from a previous agreement out of the result when the chosen
        ' loader fails early or no loader runs.
        endereco = "" : bairro = "" : complemento = "" : cidade = 0 : estado = 0 : cep = ""
        setor = "" : quadra = "" : lote = "" : razao_social = ""
        Try
            If seqsistema <> "" Then
                If sistema = 1 Then 'busca dados em tb_cadlig_agua
                    ' The string seqsistema converts implicitly to the Double parameter; a
                    ' non-numeric value throws here and the outer Catch returns "".
                    BuscaDadosAgua(seqsistema)
                End If
                If sistema = 2 Then 'busca dados em tb_cadastro_iptu
                    ' The IPTU record is read for the exercise held in WkExercicio, not for a year
                    ' passed in.
                    BuscaDadosIptu(WkExercicio, seqsistema)
                End If
                If sistema = 3 Or sistema = 4 Then 'busca dados em tb_cadastro_fiscal
                    BuscaDadosFiscal(seqsistema)
                End If
            End If
            ' Code 6 is checked outside the seqsistema test, so it runs even when seqsistema is
            ' empty and uses the contributor code instead.
            If sistema = 6 Then
                BuscaContribuinteParc(contribuinte)
            End If
            Return "Ref. Contrib\Imovel: End.: " & endereco & " - " & razao_social
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Bloquear/DesBloquear toggle BtLimpar and Button7; Trava/DesTrava below toggle BtLimpar and
    ''' GridItens, so the two pairs share BtLimpar.
    ''' </summary>
    Public Sub Bloquear()
        FrmSimulacaoAtu.BtLimpar.Enabled = False
        FrmSimulacaoAtu.Button7.Enabled = False
    End Sub
    Public Sub DesBloquear()
        FrmSimulacaoAtu.BtLimpar.Enabled = True
        FrmSimulacaoAtu.Button7.Enabled = True
    End Sub
    ''' <summary>
    ''' Loads a water connection record; with no matching row Rows(0) throws and the message box
    ''' shows, leaving the fields as they were before the call.
    ''' </summary>
    Public Sub BuscaDadosAgua(ByVal cadastro As Double)
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            ' Both helpers return "" on failure, so a missing contributor does not stop the
            ' address from loading.
            cpf_cnpj = BuscaCPFCNPJContribuinte(row("contribuinte"))
            rg_inscrestadual = BuscaRGContribuinte(row("contribuinte"))
            ' BuscaLogradouro returns "Erro" for an unknown street code, which then appears in the
            ' text, e.g. "Erro, N.º 120".
            endereco = BuscaLogradouro(row("cod_logradouro")) & ", N.º " & row("numero").ToString
            bairro = row("bairro").ToString : complemento = row("complemento").ToString
            If IsDBNull(row("cidade")) = False Then cidade = row("cidade").ToString
            If IsDBNull(row("uf")) = False Then estado = row("uf").ToString
            cep = row("cep").ToString
            setor = row("cod_setor").ToString : quadra = row("quadra").ToString : lote = row("lote").ToString
            razao_social = ""
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fiscal records may carry their own document numbers, which take priority over the
    ''' contributor's.
    ''' </summary>
    Public Sub BuscaDadosFiscal(ByVal cadastro As Double)
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(row("contribuinte"))
            ' The contributor's CPF/CNPJ loaded just above is replaced only when the fiscal row
            ' has a non-null cpfcnpj.
            If IsDBNull(row("cpfcnpj")) = False Then cpf_cnpj = row("cpfcnpj")
            rg_inscrestadual = BuscaRGContribuinte(row("contribuinte"))
            If IsDBNull(row("inscr_estadual")) = False Then rg_inscrestadual = row("inscr_estadual")

            endereco = BuscaLogradouro(row("logradouro")) & ", N.º " & row("numero").ToString
            bairro = row("bairro").ToString : complemento = row("complemento").ToString
            If IsDBNull(row("cidade")) = False Then cidade = row("cidade")
            If IsDBNull(row("uf")) = False Then estado = row("uf")
            cep = row("cep").ToString
            setor = "" : quadra = "" : lote = ""
            ' Only the fiscal loader sets a company name; the others reset razao_social to "".
            razao_social = row("razaosocial").ToString
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Without a Try, a missing IPTU row for the exercise or a failed conversion propagates to the
    ''' caller.
    ''' </summary>
    Public Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)
        cpf_cnpj = BuscaCPFCNPJContribuinte(row("contribuinte"))
        rg_inscrestadual = BuscaRGContribuinte(row("contribuinte"))
        ' The street code is passed as text and converted to Integer by BuscaLogradouro's
        ' parameter.
        endereco = BuscaLogradouro(row("codigo_logradouro").ToString) & ", N.º " & row("numero").ToString
        If IsDBNull(row("bairro")) = False Then bairro = row("bairro").ToString
        complemento = row("complemento").ToString
        If IsDBNull(row("cidade")) = False Then cidade = row("cidade").ToString
        If IsDBNull(row("uf")) = False Then estado = row("uf").ToString
        setor = row("codigo_setor").ToString : quadra = row("quadra").ToString : lote = row("lote_inscricao").ToString
        razao_social = ""
    End Sub
    '------------------------------------------------------------------------------------
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim nome As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If IsDBNull(row("nome")) = False Then nome = row("nome").ToString
            Return nome
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the contributor's CNPJ when it is non-null and non-empty, otherwise the CPF,
    ''' otherwise ""; e.g. cpf "123" with cnpj "" gives "123".
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim cpfcpf As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If IsDBNull(row("cpf")) = False Then cpfcpf = row("cpf").ToString
            ' Because this runs after the CPF line, a filled CNPJ always wins over the CPF.
            If IsDBNull(row("cnpj")) = False And row("cnpj").ToString <> "" Then cpfcpf = row("cnpj").ToString
            Return cpfcpf
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Only active contributors (dt_exclusao null) are found; an excluded or unknown code makes
    ''' Rows(0) throw and returns "".
    ''' </summary>
    Public Function BuscaRGContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim rginse As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If IsDBNull(row("rg")) = False Then rginse = row("rg").ToString
            Return rginse
        Catch ex As Exception
            Return ""
        End Try
    End Function
    '------------------------------------------------------------------------------------
    Public Sub BuscaContribuinteParc(ByVal Contribuinte As Integer)
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)

            If IsDBNull(row("rg")) = False Then rg_inscrestadual = row("rg").ToString
            If IsDBNull(row("cpf")) = False Then cpf_cnpj = row("cpf").ToString
            If IsDBNull(row("cnpj")) = False And row("cnpj").ToString <> "" Then cpf_cnpj = row("cnpj").ToString

            endereco = row("logradouro").ToString & ", N.º " & row("numero").ToString
            bairro = row("bairro").ToString : complemento = row("complemento").ToString
            cidade = row("cidade").ToString
            estado = row("uf").ToString
            cep = row("cep").ToString
            setor = "" : quadra = "" : lote = ""
            razao_social = ""
        Catch ex As Exception
            ' Rethrows to endereco_parcelado, whose Catch turns the failure into an empty
            ' reference text.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns the active street's name, "" when the name is null, and "Erro" when the code is
    ''' unknown, excluded or the query fails.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim nome As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If IsDBNull(row("nome")) = False Then nome = row("nome").ToString
            Return nome
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    Public Sub Trava()
        FrmSimulacaoAtu.GridItens.Enabled = False
        FrmSimulacaoAtu.BtLimpar.Enabled = False
    End Sub
    Public Sub DesTrava()
        FrmSimulacaoAtu.GridItens.Enabled = True
        FrmSimulacaoAtu.BtLimpar.Enabled = True
    End Sub

    ''' <summary>
    ''' Resets the simulation form to its initial state: today as due date, no contributor, empty
    ''' debt filters, zeroed amounts written as "0,00", and an empty item grid.
    ''' </summary>
    Public Sub Limpar()
        FrmSimulacaoAtu.TxtVencimento.Value = Now
        FrmSimulacaoAtu.TxtContribuinte.Text = ""
        FrmSimulacaoAtu.CmbContribuinte.SelectedValue = -1
        ' Water users are pinned to system 1 with the combo locked; everyone else gets no system
        ' selected.
        If WkUsuarioAgua = "Sim" Then
            FrmSimulacaoAtu.CmbSistema.SelectedValue = 1
            FrmSimulacaoAtu.CmbSistema.Enabled = False
        Else
            FrmSimulacaoAtu.CmbSistema.SelectedValue = -1
        End If
        FrmSimulacaoAtu.TxtCadastro.Text = "" : FrmSimulacaoAtu.TxtCadastroFinal.Text = ""
        FrmSimulacaoAtu.TxtAno.Text = ""
        FrmSimulacaoAtu.TxtAnoFinal.Text = ""
        FrmSimulacaoAtu.TxtMes.Text = "" : FrmSimulacaoAtu.TxtParcela.Text = "" : FrmSimulacaoAtu.TxtCodDivida.Text = ""
        FrmSimulacaoAtu.TxtCodSubDivida.Text = ""
        FrmSimulacaoAtu.TxtValor.Text = "0,00"
        FrmSimulacaoAtu.TxtCorrecao.Text = "0,00" : FrmSimulacaoAtu.TxtMulta.Text = "0,00" : FrmSimulacaoAtu.TxtJuros.Text = "0,00" : FrmSimulacaoAtu.TxtVlDesc.Text = "0,00" : FrmSimulacaoAtu.TxtHonorario.Text = "0,00" : FrmSimulacaoAtu.TxtValorCorrigido.Text = "0,00"
        FrmSimulacaoAtu.GridItens.Rows.Clear()
        FrmSimulacaoAtu.TxtDesconto.Text = "0,00" : FrmSimulacaoAtu.txtprimeira.Text = "" : FrmSimulacaoAtu.txtvalor_desconto.Text = "0,00"
        FrmSimulacaoAtu.TxtCorrecao_Original.Text = "0,00" : FrmSimulacaoAtu.TxtMulta_Original.Text = "0,00" : FrmSimulacaoAtu.TxtJuros_Original.Text = "0,00"
        FrmSimulacaoAtu.TxtValorLimite.Text = 0
        FrmSimulacaoAtu.ChCorrente.Checked = False
    End Sub
    '---------------------------------------------------------------------------
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmSimulacaoAtu.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmSimulacaoAtu.CmbContribuinte.DisplayMember = "nome"
            FrmSimulacaoAtu.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    Public Sub AlimentaSistema()
        Try
            ' CAST to varchar(max) keeps the whole description in the combo text.
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmSimulacaoAtu.CmbSistema.DataSource = ds.Tables(0).DefaultView
            ' The combo shows text such as "2 - description" while SelectedValue stays the numeric
            ' code.
            FrmSimulacaoAtu.CmbSistema.DisplayMember = "coluna12"
            FrmSimulacaoAtu.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns "Erro" when no active contributor has the code and "" when one exists; there is no
    ''' Try, so a database failure reaches the caller.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)

        Dim cmd As New SqlCommand("", conn)
        Dim t As Integer
        cmd.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null and codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Connection = conn
        ' Opens conn only if closed, but the Close that follows runs either way, so the connection
        ' is left closed after the call.
        If conn.State = ConnectionState.Closed Then conn.Open()
        t = cmd.ExecuteScalar
        conn.Close()
        If t = 0 Then Return "Erro" Else Return ""
    End Function
    '---------------------------------------------------------------------------
    Public Function VerificaParametros(ByVal exercicio As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim t As Integer
            cmd.CommandText = "Select count(*) from tb_parcelamento_parametros where exercicio = @exercicio"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            t = cmd.ExecuteScalar
            conn.Close()
            If t = 0 Then Return ""
            Return "S"
        Catch ex As Exception
            Return ""
        End Try
    End Function
    '---------------------------------------------------------------------------
    Public Function VerificaParametrosFaturaAgua(ByVal exercicio As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim t As Integer
            cmd.CommandText = "Select count(*) from tb_parametros where exercicio = @exercicio and parcelamento_fatura_agua = 'Sim'"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            t = cmd.ExecuteScalar
            conn.Close()
            If t = 0 Then Return ""
            Return "S"
        Catch ex As Exception
            Return ""
        End Try
    End Function
    '---------------------------------------------------------------------------
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim wcontribuinte As Integer = 0
        Dim ds As New DataSet
        Dim row As DataRow
        Dim da As SqlDataAdapter
        Dim wlei As String = ""
        If sistema = 2 Then 'iptu
            da = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            da = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If
        da.Fill(ds)
        ' With no matching row the function returns 0; with several rows only the first one is
        ' used.
        If ds.Tables(0).Rows.Count > 0 Then
            row = ds.Tables(0).Rows(0)
            ' The value goes through ToString and back to Integer, so a null contributor column
            ' gives "" and throws there, with no Try to catch it.
            wcontribuinte = row("contribuinte").ToString
        End If
        Return wcontribuinte
    End Function
End Class
