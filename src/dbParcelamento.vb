Imports System.Data
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports System.Math
Imports DevExpress.XtraNavBar.NavBarGroup

Partial Public Class dbParcelamento

    Protected objGeral As New dbGeral
    ''' <summary>
    ''' These fields are shared state. endereco_parcelado clears the address fields, then one of the
    ''' Busca* loaders fills them from a water connection, IPTU, fiscal or taxpayer record.
    ''' endereco_parcelado does not clear cpf_cnpj and rg_inscrestadual, so a loader that skips them
    ''' keeps the values from an earlier call.
    ''' </summary>
    Dim cpf_cnpj As String = ""
    Dim rg_inscrestadual As String = ""
    Dim endereco As String = ""
    Dim bairro As String = ""
    Dim complemento As String = ""
    ''' <summary>
    ''' cidade and estado are Integer, but the loaders assign column text to them. VB converts that
    ''' text back to a number, so a non-numeric value throws InvalidCastException inside the loader.
    ''' </summary>
    Dim cidade As Integer = 0
    Dim estado As Integer = 0
    Dim cep As String = ""
    Dim setor As String = ""
    Dim quadra As String = ""
    Dim lote As String = ""
    Dim razao_social As String = ""
    Dim wlei As String = ""
    Dim wDesc_CorreParcto As Decimal = 0
    Dim wDesc_MultaParcto As Decimal = 0
    Dim wDesc_JurosParcto As Decimal = 0
    Dim parc_atraso_anuladesc As Integer = 0
    ''' <summary>
    ''' Limpar sets this back to zero along with the form fields, so each new agreement starts from
    ''' zero here.
    ''' </summary>
    Dim wdiferencagrid As Decimal = 0

    ''' <summary>
    ''' Lists the detail rows of agreement id as one string, ordered by debt code, sub-code, year,
    ''' month and installment. For example, a row with ano 2020, mes 3, parcela 1, cddivida 5 and
    ''' cdsubdivida 2 adds "2020/3/1/5/2 -- ".
    ''' </summary>
    Public Function LerParcelados(ByVal id As Double)
        Try
            ' The label prefix is always returned, so an agreement with no detail rows yields only
            ' this text.
            Dim wParcelas As String = "Débitos: Ano/Mês/Parcela/D/SB: "
            Dim result As New DataSet
            Dim da As SqlDataAdapter = New SqlDataAdapter("Select * from tb_parcelamento_det where id = @id order by cddivida,cdsubdivida,ano,mes,parcela", CadSis.conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            da.Fill(result)
            For Each dr As DataRow In result.Tables(0).Rows
                ' Every entry ends with " -- ", including the last one.
                wParcelas = wParcelas & dr("ano").ToString & "/" & dr("mes").ToString & "/" & dr("parcela").ToString & "/" & dr("cddivida").ToString & "/" & dr("cdsubdivida").ToString & " -- "
            Next
            Return wParcelas
        Catch ex As Exception
            ' On any failure the caller still gets a string, "Erro", after the message box.
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the fee percentage from tb_parametros for the given year. It returns 0 when the
    ''' column is null, when the year has no parameter row or when the query fails, so callers
    ''' cannot tell these cases apart.
    ''' </summary>
    Public Function BuscaValorHonorarios(ByVal exercicio As Integer)
        Try
            Dim result As New DataSet
            Dim da As SqlDataAdapter = New SqlDataAdapter("Select valor_honorarios_porc from  tb_parametros where exercicio = @exercicio", CadSis.conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(result)
            ' With no row for the year, Rows(0) throws, and the handler turns that into 0.
            Dim dr As DataRow = result.Tables(0).Rows(0)
            Dim a As Decimal = 0
            If Not (IsDBNull(dr("valor_honorarios_porc"))) Then
                a = dr("valor_honorarios_porc")
            End If
            Return a
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Counts the parameter rows for the year whose honorarios_parc is 'Sim'. The result is 0 or
    ''' more, and 0 also when the query fails.
    ''' </summary>
    Public Function VerificaHonorariosDam(ByVal exercicio As Integer)
        Try
            Dim comando = New SqlCommand("", CadSis.conn)
            comando.CommandText = "Select count(*) from tb_parametros where exercicio = @exercicio and honorarios_parc = 'Sim'"
            comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            comando.Connection = CadSis.conn
            ' ExecuteScalar needs an open connection, unlike SqlDataAdapter.Fill, which opens and
            ' closes a closed connection itself.
            If CadSis.conn.State = System.Data.ConnectionState.Closed Then CadSis.conn.Open()
            Dim quantregistros As Integer = comando.ExecuteScalar()
            ' The shared connection is closed here even if it was open before the call, so later
            ' SqlCommand users must open it again.
            CadSis.conn.Close()
            Return quantregistros
        Catch ex As Exception
            CadSis.conn.Close()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Picks a loader by sistema: 1 reads tb_cadlig_agua, 2 reads tb_cadastro_iptu for
    ''' CadSis.WkExercicio, 3 or 4 read tb_cadastro_fiscal, and 6 reads tb_contribuinte. It then
    ''' formats the shared fields. For example, a fiscal record at "Rua A, N.º 10" with razaosocial
    ''' "ABC" gives "Ref. Contrib\Imovel: End.: Rua A, N.º 10 - ABC". Any other sistema gives the
    ''' text with empty parts.
    ''' </summary>
    Public Function endereco_parcelado(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As String)
        ' These resets keep an earlier agreement's address out of the text when no loader runs or
        ' a loader stops early.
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
            ' seqsistema is text but the loaders take Double. A non-numeric value throws during
            ' the implicit conversion at the call, and this method then returns "".
            If seqsistema <> "" Then
                If sistema = 1 Then
                    BuscaDadosAgua(seqsistema)
                End If
                If sistema = 2 Then
                    ' BuscaDadosIptu has no handler of its own, so a missing IPTU row for the
                    ' current year lands in this Catch and the whole result is "".
                    BuscaDadosIptu(CadSis.WkExercicio, seqsistema)
                End If
                If sistema = 3 Or sistema = 4 Then
                    BuscaDadosFiscal(seqsistema)
                End If
            End If
            ' Sistema 6 uses the contribuinte code, not seqsistema, and runs even when seqsistema
            ' is empty. BuscaContribuinteParc rethrows, so an unknown taxpayer also yields "".
            If sistema = 6 Then BuscaContribuinteParc(CInt(contribuinte))
            Return "Ref. Contrib\Imovel: End.: " & endereco & " - " & razao_social
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Disables the clear, confirm and three numbered buttons on the form's default instance.
    ''' DesBloquear re-enables exactly the same set.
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
    ''' Fills the shared fields from the water connection row for cadastro. CPF/CNPJ and RG come
    ''' from that row's taxpayer, and razao_social stays empty. Errors are shown in a message box,
    ''' and fields assigned before the failure keep their new values.
    ''' </summary>
    Public Sub BuscaDadosAgua(ByVal cadastro As Double)
        Try
            Dim result As New DataSet
            Dim da As SqlDataAdapter = New SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", CadSis.conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(result)
            ' If there is no row for cadastro, Rows(0) throws and the handler shows a message box.
            Dim dr As DataRow = result.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(dr("contribuinte"))
            rg_inscrestadual = BuscaRGContribuinte(dr("contribuinte"))
            ' BuscaLogradouro returns "Erro" when the street code is not found, so the address can
            ' read "Erro, N.º 12".
            endereco = BuscaLogradouro(dr("cod_logradouro")) & ", N.º " & dr("numero").ToString
            bairro = dr("bairro").ToString
            complemento = dr("complemento").ToString
            If Not (IsDBNull(dr("cidade"))) Then
                cidade = dr("cidade").ToString
            End If
            If Not (IsDBNull(dr("uf"))) Then
                estado = dr("uf").ToString
            End If
            cep = dr("cep").ToString
            setor = dr("cod_setor").ToString
            quadra = dr("quadra").ToString
            lote = dr("lote").ToString
            razao_social = ""
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the shared fields from the fiscal record. The record's own cpfcnpj and inscr_estadual
    ''' win over the taxpayer's values when they are not null. Setor, quadra and lote are cleared
    ''' because this record does not supply them.
    ''' </summary>
    Public Sub BuscaDadosFiscal(ByVal cadastro As Double)
        Try
            Dim result As New DataSet
            Dim da As SqlDataAdapter = New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", CadSis.conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(result)
            Dim dr As DataRow = result.Tables(0).Rows(0)
            cpf_cnpj = BuscaCPFCNPJContribuinte(dr("contribuinte"))
            ' The taxpayer lookup runs first as a fallback, and a non-null value on the fiscal
            ' record then replaces it.
            If Not (IsDBNull(dr("cpfcnpj"))) Then
                cpf_cnpj = dr("cpfcnpj")
            End If
            rg_inscrestadual = BuscaRGContribuinte(dr("contribuinte"))
            If Not (IsDBNull(dr("inscr_estadual"))) Then
                rg_inscrestadual = dr("inscr_estadual")
            End If
            endereco = BuscaLogradouro(dr("logradouro")) & ", N.º " & dr("numero").ToString
            bairro = dr("bairro").ToString
            complemento = dr("complemento").ToString
            If Not (IsDBNull(dr("cidade"))) Then
                cidade = dr("cidade")
            End If
            If Not (IsDBNull(dr("uf"))) Then
                estado = dr("uf")
            End If
            cep = dr("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = dr("razaosocial").ToString
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the IPTU record for the given year and cadastro. It has no Try, so a missing row or a
    ''' bad value propagates to the caller. cep is not assigned here, and bairro only when not null,
    ''' so both keep their earlier values otherwise.
    ''' </summary>
    Public Sub BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim result As New DataSet
        Dim da As SqlDataAdapter = New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", CadSis.conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.Fill(result)
        Dim dr As DataRow = result.Tables(0).Rows(0)
        cpf_cnpj = BuscaCPFCNPJContribuinte(dr("contribuinte"))
        rg_inscrestadual = BuscaRGContribuinte(dr("contribuinte"))
        ' The street code is read as text, then converted to the Integer parameter of
        ' BuscaLogradouro.
        endereco = BuscaLogradouro(dr("codigo_logradouro").ToString) & ", N.º " & dr("numero").ToString
        If Not (IsDBNull(dr("bairro"))) Then
            bairro = dr("bairro").ToString
        End If
        complemento = dr("complemento").ToString
        If Not (IsDBNull(dr("cidade"))) Then
            cidade = dr("cidade").ToString
        End If
        If Not (IsDBNull(dr("uf"))) Then
            estado = dr("uf").ToString
        End If
        setor = dr("codigo_setor").ToString
        quadra = dr("quadra").ToString
        ' The lot comes from the lote_inscricao column, not from a lote column.
        lote = dr("lote_inscricao").ToString
        razao_social = ""
    End Sub

    ''' <summary>
    ''' Only taxpayers without dt_exclusao count. It returns "" when the name is null and "Erro"
    ''' when there is no such taxpayer or the query fails.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim nome As String = ""
            Dim result As New DataSet
            Dim da As SqlDataAdapter
            da = New SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", CadSis.conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(result)
            Dim dr As DataRow
            dr = result.Tables(0).Rows(0)
            If Not (IsDBNull(dr("nome"))) Then
                nome = dr("nome").ToString
            End If
            Return nome
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Reads the same active taxpayer row and prefers a non-empty CNPJ over the CPF. For example,
    ''' cpf "123" with cnpj "" returns "123", while cnpj "456" returns "456". A missing taxpayer or
    ''' a failure returns "".
    ''' </summary>
    Public Function BuscaCPFCNPJContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim cpfcnpj As String = ""
            Dim result As New DataSet
            Dim da As SqlDataAdapter
            da = New SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", CadSis.conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(result)
            Dim dr As DataRow
            dr = result.Tables(0).Rows(0)
            If Not (IsDBNull(dr("cpf"))) Then
                cpfcnpj = dr("cpf").ToString
            End If
            ' And does not short-circuit, but ToString on a DBNull gives "", so the second test
            ' cannot throw.
            If Not (IsDBNull(dr("cnpj"))) And dr("cnpj").ToString <> "" Then
                cpfcnpj = dr("cnpj").ToString
            End If
            Return cpfcnpj
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the active taxpayer's RG, or "" when it is null, the taxpayer is missing or the
    ''' query fails.
    ''' </summary>
    Public Function BuscaRGContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim nome As String = ""
            Dim result As New DataSet
            Dim da As SqlDataAdapter
            da = New SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", CadSis.conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(result)
            Dim dr As DataRow
            dr = result.Tables(0).Rows(0)
            If Not (IsDBNull(dr("rg"))) Then
                nome = dr("rg").ToString
            End If
            Return nome
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' A null or empty pessoa defaults to "F". A missing taxpayer or a failed query returns ""
    ''' instead, so "" marks a lookup failure rather than a type.
    ''' </summary>
    Public Function BuscaTipoPessoa(ByVal Contribuinte As Integer)
        Try
            Dim nome As String = ""
            Dim result As New DataSet
            Dim da As SqlDataAdapter
            da = New SqlDataAdapter("Select pessoa from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", CadSis.conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(result)
            Dim dr As DataRow
            dr = result.Tables(0).Rows(0)
            If Not (IsDBNull(dr("pessoa"))) Then
                nome = dr("pessoa").ToString
            Else
                nome = ""
            End If
            If nome = "" Then nome = "F"
            Return nome
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills the shared fields straight from the taxpayer row, using its logradouro text rather
    ''' than BuscaLogradouro. rg and cpf are only overwritten when not null, so earlier values
    ''' survive. cidade and uf have no null check, so a null there fails the Integer conversion and
    ''' is rethrown.
    ''' </summary>
    Public Sub BuscaContribuinteParc(ByVal Contribuinte As Integer)
        Try
            Dim result As New DataSet
            Dim da As SqlDataAdapter
            da = New SqlDataAdapter("Select * from tb_contribuinte where dt_exclusao is null and codigo = @contribuinte", CadSis.conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(result)
            Dim dr As DataRow
            dr = result.Tables(0).Rows(0)
            If Not (IsDBNull(dr("rg"))) Then
                rg_inscrestadual = dr("rg").ToString
            End If
            If Not (IsDBNull(dr("cpf"))) Then
                cpf_cnpj = dr("cpf").ToString
            End If
            If Not (IsDBNull(dr("cnpj"))) And dr("cnpj").ToString <> "" Then
                cpf_cnpj = dr("cnpj").ToString
            End If
            endereco = dr("logradouro").ToString & ", N.º " & dr("numero").ToString
            bairro = dr("bairro").ToString
            complemento = dr("complemento").ToString
            cidade = dr("cidade").ToString
            estado = dr("uf").ToString
            cep = dr("cep").ToString
            setor = ""
            quadra = ""
            lote = ""
            razao_social = ""
        Catch ex As Exception
            ' Errors go back to the caller. From endereco_parcelado, that makes the result "".
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the active street's name. A null name gives "", and a missing code or a failure
    ''' gives "Erro".
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim nome As String = ""
            Dim result As New DataSet
            Dim da As SqlDataAdapter = New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", CadSis.conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(result)
            Dim dr As DataRow
            dr = result.Tables(0).Rows(0)
            If Not (IsDBNull(dr("nome"))) Then
                nome = dr("nome").ToString
            End If
            Return nome
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Disables the item grid, the installment count and the clear and confirm buttons. BtLimpar
    ''' and BtConfirma are shared with Bloquear, so DesTrava re-enables them even while Bloquear is
    ''' in effect.
    ''' </summary>
    Public Sub Trava()
        FrmParcelamento.GridItens.Enabled = False
        FrmParcelamento.TxtQtdParcela.Enabled = False
        FrmParcelamento.BtLimpar.Enabled = False
        FrmParcelamento.BtConfirma.Enabled = False
    End Sub

    Public Sub DesTrava()
        FrmParcelamento.GridItens.Enabled = True
        FrmParcelamento.TxtQtdParcela.Enabled = True
        FrmParcelamento.BtLimpar.Enabled = True
        FrmParcelamento.BtConfirma.Enabled = True
    End Sub

    ''' <summary>
    ''' Resets the agreement form for a new entry. The due date becomes the current time and every
    ''' amount becomes zero text.
    ''' </summary>
    Public Sub Limpar()
        FrmParcelamento.TxtVencimento.Value = Now
        FrmParcelamento.TxtContribuinte.Text = ""
        FrmParcelamento.CmbContribuinte.SelectedValue = -1
        ' When wkUsuarioAgua is "Sim", sistema is fixed at 1 and the combo is disabled. The Else
        ' branch only clears the selection and leaves the combo's Enabled state as it is.
        If CadSis.wkUsuarioAgua = "Sim" Then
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
        ' Amounts are written with a comma decimal separator, as in "0,00".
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
        FrmParcelamento.TxtCorrecao_Original.Text = "0,00"
        FrmParcelamento.TxtMulta_Original.Text = "0,00"
        FrmParcelamento.TxtJuros_Original.Text = "0,00"
        ' This box gets the Integer 0, which shows as "0" rather than "0,00".
        FrmParcelamento.TxtValorLimite.Text = 0
        FrmParcelamento.ChCorrente.Checked = False
        FrmParcelamento.TxtVlrEntrada.Text = "0,00"
        wdiferencagrid = 0
    End Sub

    ''' <summary>
    ''' Binds the taxpayer combo to active taxpayers ordered by name, showing nome and storing
    ''' codigo. Any error is ignored, and the combo keeps its previous data.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim Da As SqlDataAdapter = New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", CadSis.conn)
            Dim Ds As New DataSet
            Da.Fill(Ds)
            FrmParcelamento.CmbContribuinte.DataSource = Ds.Tables(0).DefaultView
            FrmParcelamento.CmbContribuinte.DisplayMember = "nome"
            FrmParcelamento.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows each system as "codigo - descricao", so codigo 2 with descricao "X" displays "2 - X".
    ''' CAST to varchar(max) keeps the whole description. Errors leave the combo unchanged.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim Da As SqlDataAdapter = New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", CadSis.conn)
            Dim Ds As New DataSet
            Da.Fill(Ds)
            FrmParcelamento.CmbSistema.DataSource = Ds.Tables(0).DefaultView
            FrmParcelamento.CmbSistema.DisplayMember = "coluna12"
            FrmParcelamento.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no active taxpayer has this code and "" when one exists. It has no
    ''' handler, so database errors reach the caller, and it closes the shared connection the same
    ''' way VerificaHonorariosDam does.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)
        Dim comando = New SqlCommand("", CadSis.conn)
        comando.CommandText = "Select count(*) from tb_contribuinte where dt_exclusao is null and codigo = @codigo"
        comando.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        comando.Connection = CadSis.conn
        If CadSis.conn.State = System.Data.ConnectionState.Closed Then CadSis.conn.Open()
        Dim quantregistros As Integer
        Try
            quantregistros = comando.ExecuteScalar()
        Finally
            CadSis.conn.Close()
        End Try
        If quantregistros = 0 Then
            Return "Erro"
        End If
        Return ""
    End Function

End Class
