' Builds and opens a financial-records report filtered by date range, system, tax, taxpayer and
' fiscal year, with lists and input masks supporting the choices. On load the system and taxpayer
' lists are filled from the database. Choosing a system reloads the tax list through its
' value-changed handler. Typing a taxpayer code and leaving the box checks that it exists before
' selecting it in the list. Button1 checks the inputs, assembles one SQL string from the fixed
' joins plus whichever filters are set, and gives it to a report template chosen by the layout
' option.
Imports System.Data.SqlClient
Public Class FrmRelCadFinanceiro

    ''' <summary>
    ''' Stops with a message at the first failed check, in this order: both dates present, start
    ''' date not later than WkLiberado, a system chosen, end not before start, fiscal year present.
    ''' The date text is read with CDate, so it follows the current culture's date format.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim mSQL As String
        Dim RRelatorio As Stimulsoft.Report.StiReport
        Dim data As Stimulsoft.Report.Components.StiDataBand
        Dim dti As Stimulsoft.Report.Dictionary.StiSqlSource
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            Exit Sub
        End If
        ' The start date, not the end date, is compared with WkLiberado. So a range that begins on
        ' or before that limit passes even if it ends after it.
        Dim vencimento As Date = CDate(TxtDataIni.Text)
        If vencimento > WkLiberado Then
            MsgBox("Erro - Chave de acesso vencida!")
            Exit Sub
        End If
        If CmbSistema.Text = "" Then
            MsgBox("Favor Selecionar um Sistema!")
            Exit Sub
        End If
        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Exit Sub
        End If
        If txtExercicio.Text = "" Then
            MsgBox("Favor Digitar o Exercício para Classificação dos Tributos!")
            Exit Sub
        End If
        RRelatorio = New Stimulsoft.Report.StiReport
        ' The INNER JOINs keep only records that have a matching row in tb_cadastro_financeiro_seq
        ' on all seven key columns, and a tax in tb_tributos for the same system. The LEFT JOINs
        ' leave taxpayer, bank and system columns null when there is no match. The base WHERE
        ' clause drops records with no taxpayer, so every later filter is appended with " and".
        mSQL = "SELECT dbo.tb_cadastro_financeiro.contribuinte, " & _
            "dbo.tb_cadastro_financeiro.sistema, " & _
            "dbo.tb_cadastro_financeiro.seqsistema, " & _
            "dbo.tb_cadastro_financeiro.ano, " & _
            "dbo.tb_cadastro_financeiro.mes, " & _
            "dbo.tb_cadastro_financeiro.parcela, " & _
            "dbo.tb_cadastro_financeiro.cddivida, " & _
            "dbo.tb_cadastro_financeiro.cdsubdivida, " & _
            "dbo.tb_cadastro_financeiro.valor, " & _
            "dbo.tb_cadastro_financeiro.vencimento, " & _
            "dbo.tb_cadastro_financeiro.valor_pago, " & _
            "dbo.tb_cadastro_financeiro.pagamento, " & _
            "dbo.tb_cadastro_financeiro.data_credito, " & _
            "dbo.tb_cadastro_financeiro.tipo_baixa, " & _
            "dbo.tb_cadastro_financeiro.codigo_movimento, " & _
            "dbo.tb_cadastro_financeiro.valor_cancelado, " & _
            "dbo.tb_cadastro_financeiro.data_cancelamento, " & _
            "dbo.tb_cadastro_financeiro.codigo_isencao_cancelamento, " & _
            "dbo.tb_cadastro_financeiro.data_inclusao_divida, " & _
            "dbo.tb_cadastro_financeiro.nossonumero, " & _
            "dbo.tb_cadastro_financeiro.ano_certidao, " & _
            "dbo.tb_cadastro_financeiro.numero_certidao, " & _
            "dbo.tb_cadastro_financeiro.correcao_parcelamento, " & _
            "dbo.tb_cadastro_financeiro.multa_parcelamento, " & _
            "dbo.tb_cadastro_financeiro.juros_parcelamento, " & _
            "dbo.tb_cadastro_financeiro.codigobaixa, " & _
            "dbo.tb_cadastro_financeiro.valor_sugerido, " & _
            "dbo.tb_cadastro_financeiro.cddivida_parc, " & _
            "dbo.tb_cadastro_financeiro.cdsubdivida_parc, " & _
            "dbo.tb_cadastro_financeiro.cod_divida, " & _
            "dbo.tb_cadastro_financeiro_seq.valor AS ValorSeq, " & _
            "dbo.tb_cadastro_financeiro_seq.valor_pago AS ValorPagoSeq, " & _
            "dbo.tb_contribuinte.codigo AS CodContribuinte, " & _
            "dbo.tb_contribuinte.nome AS NomeContribuinte," & _
            "dbo.tb_contribuinte.cpf AS CPFContribuinte, " & _
            "dbo.tb_sistemas.codigo AS CodSistema, " & _
            "dbo.tb_sistemas.descricao AS DescSistema, " & _
            "dbo.tb_cadastro_financeiro_seq.tributo, " & _
            "dbo.tb_tributos.descricao, " & _
            "dbo.tb_cadbanc.banco, " & _
            "dbo.tb_cadbanc.agencia, " & _
            "dbo.tb_cadbanc.descricao AS descr_banco, " & _
            "dbo.tb_sistemas.descricao AS descr_sistema, " & _
            "dbo.tb_cadbanc.conta, " & _
            "dbo.tb_cadastro_financeiro_seq.valor_desconto, " & _
            "dbo.tb_cadastro_financeiro_seq.valor_correcao, " & _
            "dbo.tb_cadastro_financeiro_seq.valor_multa, " & _
            "dbo.tb_cadastro_financeiro_seq.valor_juros, " & _
            "dbo.tb_cadastro_financeiro_seq.valor_outros " & _
            "FROM dbo.tb_cadastro_financeiro LEFT JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_financeiro.contribuinte = dbo.tb_contribuinte.codigo " & _
            "LEFT JOIN dbo.tb_cadbanc ON " & _
            "dbo.tb_cadastro_financeiro.id_banco_baixa = dbo.tb_cadbanc.id " & _
            "INNER JOIN dbo.tb_cadastro_financeiro_seq ON dbo.tb_cadastro_financeiro.sistema = dbo.tb_cadastro_financeiro_seq.sistema AND " & _
            "dbo.tb_cadastro_financeiro.seqsistema = dbo.tb_cadastro_financeiro_seq.seqsistema AND " & _
            "dbo.tb_cadastro_financeiro.ano = dbo.tb_cadastro_financeiro_seq.ano AND " & _
            "dbo.tb_cadastro_financeiro.mes = dbo.tb_cadastro_financeiro_seq.mes AND " & _
            "dbo.tb_cadastro_financeiro.parcela = dbo.tb_cadastro_financeiro_seq.parcela AND " & _
            "dbo.tb_cadastro_financeiro.cddivida = dbo.tb_cadastro_financeiro_seq.cddivida AND " & _
            "dbo.tb_cadastro_financeiro.cdsubdivida = dbo.tb_cadastro_financeiro_seq.cdsubdivida " & _
            "LEFT JOIN dbo.tb_sistemas ON " & _
            "dbo.tb_cadastro_financeiro.sistema = dbo.tb_sistemas.codigo AND " & _
            "dbo.tb_cadastro_financeiro_seq.sistema = dbo.tb_sistemas.codigo " & _
            "INNER JOIN dbo.tb_tributos ON dbo.tb_tributos.tributo = " & _
            "dbo.tb_cadastro_financeiro_seq.tributo AND dbo.tb_tributos.sistema = " & _
            "dbo.tb_cadastro_financeiro_seq.sistema where not dbo.tb_cadastro_financeiro.contribuinte is null"

        ' Filters by taxpayer only while the combo shows text. Pressing Delete or emptying the
        ' code box clears that text, which removes this filter.
        If CmbContribuinte.Text <> "" Then
            mSQL = mSQL & " and tb_cadastro_financeiro.contribuinte  = " & CmbContribuinte.SelectedValue
        End If

        ' Paid mode: keeps records with a positive paid amount and a non-empty payment date within
        ' the range. Both bounds are inclusive and are written as yyyy-MM-dd literals.
        If RaPagamento.Checked = True Then
            mSQL = mSQL & " and  dbo.tb_cadastro_financeiro.valor_pago > 0 AND dbo.tb_cadastro_financeiro.pagamento <> '' AND dbo.tb_cadastro_financeiro.pagamento >= '" & Format(CDate(TxtDataIni.Text), "yyyy-MM-dd") & "' AND dbo.tb_cadastro_financeiro.pagamento <='" & Format(CDate(TxtDataFin.Text), "yyyy-MM-dd") & "' "
        End If

        ' Receivable mode: keeps records with no payment date, empty or null, whose due date falls
        ' within the inclusive range.
        If RaCredito.Checked = True Then
            mSQL = mSQL & " and  (dbo.tb_cadastro_financeiro.pagamento = '' or dbo.tb_cadastro_financeiro.pagamento is null) AND dbo.tb_cadastro_financeiro.vencimento >= '" & Format(CDate(TxtDataIni.Text), "yyyy-MM-dd") & "' AND dbo.tb_cadastro_financeiro.vencimento <='" & Format(CDate(TxtDataFin.Text), "yyyy-MM-dd") & "' "
        End If

        ' All mode: keeps installments numbered above zero whose due date falls within the range,
        ' paid or not. If none of the three options is checked, no date filter is added at all.
        If RaTodos.Checked = True Then
            mSQL = mSQL & " and  dbo.tb_cadastro_financeiro.parcela > 0 and dbo.tb_cadastro_financeiro.vencimento >= '" & Format(CDate(TxtDataIni.Text), "yyyy-MM-dd") & "' AND dbo.tb_cadastro_financeiro.vencimento <='" & Format(CDate(TxtDataFin.Text), "yyyy-MM-dd") & "' "
        End If

        ' The system check at the top of the handler guarantees this condition, so the system
        ' filter is always applied.
        If CmbSistema.Text <> "" Then
            mSQL = mSQL & " and  dbo.tb_cadastro_financeiro.sistema = " & CmbSistema.SelectedValue
        End If

        ' Adds a tax filter only when a tax is shown. The tax list is reloaded whenever the system
        ' changes, so its values belong to the chosen system.
        If CmbTributo.Text <> "" Then
            mSQL = mSQL & " and  dbo.tb_cadastro_financeiro_seq.tributo = " & CmbTributo.SelectedValue
        End If


        ' Val turns the fiscal-year text into a number, and non-numeric text becomes 0. The key
        ' filter lets only digits through, so the text is normally a plain year.
        mSQL = mSQL & " and  dbo.tb_tributos.exercicio = " & Val(txtExercicio.Text)

        ' The layout option picks the template: detailed, detailed by fiscal year, or summary by
        ' tax. The code below expects the loaded template to have a band named DataBand1 with an
        ' SQL data source, plus the variables usuario, wdataini, wdatafin and wtipodescr.
        If RaDet.Checked = True Then
            RRelatorio.Load(wk_caminho_rel & "\rel_cadastro_financeiro_seq.mrt")
        End If

        If RaDetExercicio.Checked = True Then
            RRelatorio.Load(wk_caminho_rel & "\rel_cadastro_financeiro_seq_exercicio.mrt")
        End If

        If RaResu.Checked = True Then
            RRelatorio.Load(wk_caminho_rel & "\rel_cadastro_financeiro_seq_tributo.mrt")
        End If

        ' INICIALIZANDO BANCO DE DADOS
        RRelatorio.Dictionary.Databases.Clear()
        ' [NOVO ACRESCENTANDO NOVOS DICIONÁRIOS ]
        RRelatorio.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

        ' The template's own data connection has just been replaced by the fonte_dados entry. Here
        ' the band's SQL source is fetched so that its query and its 120-second timeout can be
        ' overridden.
        data = RRelatorio.GetComponentByName("DataBand1")
        dti = data.DataSource
        dti.CommandTimeout = 120
        ' Header values: the user as code-name, the raw date texts exactly as typed, and a label
        ' for the mode. If no mode is checked, wtipodescr keeps the template's own value.
        RRelatorio.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        RRelatorio.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        RRelatorio.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text
        If RaPagamento.Checked = True Then
            RRelatorio.Dictionary.Variables("wtipodescr").Value = "Pago"
        End If
        If RaCredito.Checked = True Then
            RRelatorio.Dictionary.Variables("wtipodescr").Value = "Á receber"
        End If

        If RaTodos.Checked = True Then
            RRelatorio.Dictionary.Variables("wtipodescr").Value = "Todos"
        End If


        ' The built query replaces whatever query the template held. Only after that is the report
        ' compiled and shown.
        dti.SqlCommand = mSQL
        RRelatorio.Compile()
        RRelatorio.Show()

    End Sub

    ''' <summary>
    ''' Emptying the code box also clears the taxpayer combo, so the two controls stay in step.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub
    ''' <summary>
    ''' Delete clears both the taxpayer combo and the code box, which removes the taxpayer filter
    ''' from the report.
    ''' </summary>
    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the chosen taxpayer's code into the code box. Any failure in reading or assigning
    ''' the value is ignored.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills the system list with the system code as its value and the text "code - description"
    ''' for display. It is ordered by code. Load errors are shown in a message.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            CmbSistema.DataSource = ds.Tables(0).DefaultView
            CmbSistema.DisplayMember = "coluna12"
            CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os Sistemas: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only keys that SoNumeros lets through reach the box. A return of 0 marks the key as handled,
    ''' which discards it.
    ''' </summary>
    Private Sub txtExercicio_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtExercicio.KeyPress
        Dim TeclaCod As Int16
        TeclaCod = Asc(e.KeyChar)
        TeclaCod = SoNumeros(TeclaCod)
        If TeclaCod = 0 Then e.Handled = True
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim TeclaCod As Int16
        TeclaCod = Asc(e.KeyChar)
        TeclaCod = SoNumeros(TeclaCod)
        If TeclaCod = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' BuscaContribuinte returns an empty string when the code exists and "Erro" when it does not.
    ''' A known code is selected in the combo. An unknown code is cleared and focus returns to the
    ''' box so a new code can be typed.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim wreturn As String = BuscaContribuinte(TxtContribuinte.Text)
            If wreturn = "" Then
                CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text))
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. Filling the system list fires its value-changed handler, which loads
    ''' taxes for the first system. The selections are then reset so the form opens with no system,
    ''' no taxpayer and the session's fiscal year.
    ''' </summary>
    Private Sub FrmRelCadFinanceiro_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        txtExercicio.Text = WkExercicio
        Call AlimentaSistema()
        Call AlimentaContribuinte()
        CmbSistema.SelectedValue = -1
        CmbContribuinte.SelectedValue = -1
        TxtContribuinte.Text = ""
    End Sub

    ''' <summary>
    ''' Delete clears the system. A report cannot be run again until another system is chosen.
    ''' </summary>
    Private Sub CmbSistema_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbSistema.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Lists only taxpayers whose dt_exclusao is null, sorted by name, with the code as the value.
    ''' A taxpayer missing from this list cannot be selected by typing its code.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            CmbContribuinte.DisplayMember = "nome"
            CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os Contribuintes: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the taxpayers with the given code on the shared connection. It opens the connection
    ''' if it is closed and closes it after the count. The return value is inverted from what one
    ''' might expect: an empty string means found, and "Erro" means zero rows.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double)
        Dim cmd As New SqlCommand("", conn)
        Dim queryReturnValue As Integer
        'Como vamos apenas retornar valor, o ExecuteScalar é suficiente
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        queryReturnValue = cmd.ExecuteScalar
        conn.Close()
        If queryReturnValue = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Filters by the session value WkExercicio, not by the year typed on the form. Descriptions
    ''' are cast to a plain varchar for display. On failure the tax list is emptied before the
    ''' message, so no taxes from another system remain.
    ''' </summary>
    Public Sub AlimentaTributo(ByVal sistema As Integer)
        Try
            Dim da As New SqlDataAdapter("SELECT  tributo,(cast(tributo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12   FROM tb_tributos where exercicio = " & WkExercicio & " and  sistema = " & sistema & " order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            CmbTributo.DataSource = ds.Tables(0).DefaultView
            CmbTributo.DisplayMember = "coluna12"
            CmbTributo.ValueMember = "tributo"
        Catch ex As Exception
            CmbTributo.DataSource = Nothing
            MsgBox("Erro ao carregar os Tributos: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every system change reloads the taxes and clears the chosen tax. Errors are swallowed, for
    ''' example when the selected value cannot be passed as an integer.
    ''' </summary>
    Private Sub CmbSistema_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles CmbSistema.SelectedValueChanged
        Try
            Call AlimentaTributo(CmbSistema.SelectedValue)
            CmbTributo.SelectedValue = -1
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Delete clears the tax, so the report covers every tax of the system.
    ''' </summary>
    Private Sub CmbTributo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbTributo.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbTributo.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbTributo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbTributo.SelectedIndexChanged

    End Sub

    Private Sub TxtDataIni_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    ''' <summary>
    ''' KeyPress fires before the character is added. So when the box already holds 2 or 5
    ''' characters, a slash is appended first: typing the third digit after "15" gives "15/" and
    ''' then "15/0". Backspace (8) and rejected keys skip the slash.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim TeclaCod As Int16
        TeclaCod = Asc(e.KeyChar)
        TeclaCod = SoNumeros(TeclaCod)
        If TeclaCod = 0 Then e.Handled = True
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And TeclaCod <> 8 And TeclaCod <> 0 Then 'inclui a Barra de data
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    ''' <summary>
    ''' Same date mask as the start-date box: a slash is added after the day and after the month.
    ''' </summary>
    Private Sub TxtDataFin_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim TeclaCod As Int16
        TeclaCod = Asc(e.KeyChar)
        TeclaCod = SoNumeros(TeclaCod)
        If TeclaCod = 0 Then e.Handled = True
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And TeclaCod <> 8 And TeclaCod <> 0 Then 'inclui a Barra de data
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box passes the control and its text to CadSis.ValidaData.
    ''' </summary>
    Private Sub TxtDataFin_LostFocus(sender As Object, e As System.EventArgs) Handles TxtDataFin.LostFocus
        Call CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As System.EventArgs) Handles TxtDataIni.LostFocus
        Call CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    ''' <summary>
    ''' Picking a date copies the picker's displayed text into the box. The format therefore follows
    ''' the picker, and the change goes through the same fields that Button1 reads.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub
End Class
