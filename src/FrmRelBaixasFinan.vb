''' <summary>
''' Builds and shows a Stimulsoft report of paid financial entries (valor_pago &gt; 0) in a date
''' range, filtered by payment date or credit date, and optionally by bank, taxpayer and system.
''' Loading the form fills the three combo boxes from the shared connection and then clears their
''' selections. The taxpayer code box and the taxpayer combo keep each other in step through their
''' key, focus and change handlers. On the button click the dates are checked and a SQL string is
''' assembled from the current control state. A .mrt layout is then loaded from wk_caminho_rel, its
''' database is replaced with one built from rel_caminho, and the SQL is set on the DataBand1 source
''' before the report is compiled and shown.
''' </summary>
Public Class FrmRelBaixasFinan

    ''' <summary>
    ''' Validation runs first, and each failed check shows a message and exits before any report
    ''' object is created. The query is then built, the layout is loaded and wired, the filter
    ''' caption is set, and the report is displayed.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cmd As String
        Dim report As Stimulsoft.Report.StiReport
        Dim band As Stimulsoft.Report.Components.StiDataBand
        Dim src As Stimulsoft.Report.Dictionary.StiSqlSource

        Dim sttexto As Stimulsoft.Report.Components.StiText

        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Data Inicial e Data Final Obrigatória!")
            Exit Sub
        End If
        ' The start text is converted to Date with the current culture. A start date later than
        ' WkLiberado refuses the report.
        Dim wkdataliberado As Date = TxtDataIni.Text
        If wkdataliberado > WkLiberado Then
            MsgBox("Erro - Chave de acesso vencida!")
            Exit Sub
        End If
        ' Equal dates pass, which gives a one-day range because BETWEEN includes both ends.
        If CDate(TxtDataFin.Text) < CDate(TxtDataIni.Text) Then
            MsgBox("Erro - Data Final menor que data Inicial!")
            Exit Sub
        End If


        cmd = ""
        ' The LEFT JOINs keep entries whose taxpayer, bank or system has no matching row, and
        ' those columns come back null. Every later filter is appended to this WHERE with "and".
        cmd = "SELECT tb_cadastro_financeiro.contribuinte, tb_cadastro_financeiro.sistema, " & _
                "tb_cadastro_financeiro.seqsistema, tb_cadastro_financeiro.ano, " & _
                "tb_cadastro_financeiro.mes, tb_cadastro_financeiro.parcela, tb_cadastro_financeiro.cddivida, " & _
                "tb_cadastro_financeiro.cdsubdivida, tb_cadastro_financeiro.valor, " & _
                "tb_cadastro_financeiro.vencimento, tb_cadastro_financeiro.valor_pago, " & _
                "tb_cadastro_financeiro.valor_desconto, tb_cadastro_financeiro.valor_juros, " & _
                "tb_cadastro_financeiro.valor_correcao, tb_cadastro_financeiro.valor_outros, " & _
                "tb_cadastro_financeiro.pagamento, tb_cadastro_financeiro.data_credito, " & _
                "tb_cadastro_financeiro.id_banco_baixa, tb_cadastro_financeiro.valor_multa, " & _
                "tb_cadastro_financeiro.tipo_baixa, tb_cadastro_financeiro.nossonumero, " & _
                "tb_contribuinte.nome, tb_contribuinte.cpf, tb_cadbanc.banco, tb_cadbanc.agencia, " & _
                "tb_cadbanc.descricao AS descr_banco, tb_sistemas.descricao AS descr_sistema, tb_cadbanc.conta " & _
                "FROM tb_cadastro_financeiro LEFT JOIN tb_contribuinte ON tb_cadastro_financeiro.contribuinte = tb_contribuinte.codigo " & _
                "LEFT JOIN tb_cadbanc ON tb_cadastro_financeiro.id_banco_baixa = tb_cadbanc.id " & _
                "LEFT JOIN tb_sistemas ON tb_cadastro_financeiro.sistema = tb_sistemas.codigo " & _
                "WHERE tb_cadastro_financeiro.valor_pago > 0"


        ' The radio button decides whether pagamento or data_credito is ranged. Both dates are
        ' re-emitted as yyyy-MM-dd whatever culture was used to type them.
        If RaPagamento.Checked = True Then
            cmd = cmd & " and tb_cadastro_financeiro.pagamento BETWEEN '" _
           & Format(CDate(TxtDataIni.Text), "yyyy-MM-dd") & "' AND '" _
           & Format(CDate(TxtDataFin.Text), "yyyy-MM-dd") & "'"
        Else
            cmd = cmd & " and tb_cadastro_financeiro.data_credito BETWEEN '" _
           & Format(CDate(TxtDataIni.Text), "yyyy-MM-dd") & "' AND '" _
           & Format(CDate(TxtDataFin.Text), "yyyy-MM-dd") & "'"
        End If
        ' A condition is added only when the combo shows text. SelectedValue is concatenated
        ' unquoted, so it carries the id column bound in AlimentaBanco.
        If CmbBanco.Text <> "" Then
            cmd = cmd & " and tb_cadastro_financeiro.id_banco_baixa = " & CmbBanco.SelectedValue
        End If
        ' SelectedValue is the codigo column bound in AlimentaContribuinte.
        If CmbContribuinte.Text <> "" Then
            cmd = cmd & " and tb_cadastro_financeiro.contribuinte  = " & CmbContribuinte.SelectedValue
        End If
        ' SelectedValue is the codigo column bound in AlimentaSistema.
        If pnParcelamento.Text <> "" Then
            cmd = cmd & " and tb_cadastro_financeiro.sistema  = " & pnParcelamento.SelectedValue
        End If

        report = New Stimulsoft.Report.StiReport
        ' The grouping option only chooses which layout file is loaded. The code below expects
        ' either file to contain DataBand1, Text49 and the variables usuario, wdataini and
        ' wdatafin.
        If RaAgrupaPagamento.Checked = True Then
            report.Load(wk_caminho_rel & "\rel_baixas_financeiro_data.mrt")
        Else
            report.Load(wk_caminho_rel & "\rel_baixas_financeiro.mrt")
        End If

        ' Clearing before adding leaves fonte_dados as the only database in the report, and it
        ' uses the rel_caminho connection string.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        band = report.GetComponentByName("DataBand1")
        ' The band's data source is replaced by the SQL built above, with a 120-second command
        ' timeout.
        src = band.DataSource
        src.CommandTimeout = 120
        ' For example, user code 7 gives "7-" followed by the user name.
        report.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario
        src.SqlCommand = cmd

        sttexto = report.GetComponentByName("Text49")

        Dim dadosfiltro As String = "Filtro:"

        ' The dates go to the report exactly as typed, not in the yyyy-MM-dd form used in the SQL.
        report.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        report.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text

        ' The caption lists the active filters. A payment-date run with a bank and a taxpayer
        ' reads "Filtro: Data do Pagamento, Banco e Contribuinte", and with a bank alone it reads
        ' "Filtro: Data do Pagamento e Banco". The system filter never appears in it.
        If RaPagamento.Checked = True Then
            dadosfiltro = dadosfiltro & " Data do Pagamento"
        Else
            dadosfiltro = dadosfiltro & " Data do Crédito"
        End If

        If Not CmbBanco.SelectedIndex = -1 Then
            If CmbContribuinte.Text <> "" Then
                dadosfiltro = dadosfiltro & ", Banco"
            Else
                dadosfiltro = dadosfiltro & " e Banco"
            End If
        End If

        If CmbContribuinte.Text <> "" Then
            dadosfiltro = dadosfiltro & " e Contribuinte"
        End If

        sttexto.Text.Value = dadosfiltro

        ' The report is compiled after every component and variable has been set, so the values
        ' above are in place when it is shown.
        report.Compile()
        report.Show()


    End Sub

    ''' <summary>
    ''' Lists taxpayers whose dt_exclusao is null, sorted by name. On any error the message is shown
    ''' and the combo keeps its previous binding.
    ''' </summary>
    Sub AlimentaContribuinte()
        Dim ds As DataSet
        Dim daContribuinte As SqlClient.SqlDataAdapter

        Try
            daContribuinte = New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)

            ds = New DataSet
            daContribuinte.Fill(ds)
            CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            CmbContribuinte.DisplayMember = "nome"
            CmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When wkUsuarioAgua is "Sim", only systems 1 and 6 are listed. The display text joins code
    ''' and description, so code 6 shows as "6 - " followed by its description.
    ''' </summary>
    Sub AlimentaSistema()
        Dim ds As DataSet

        Dim daSistema As SqlClient.SqlDataAdapter

        Dim cmd As String = ""

        Try
            If wkUsuarioAgua = "Sim" Then
                cmd = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12 " & _
                        "  FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"

            Else
                cmd = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12 " & _
                        "  FROM tb_sistemas order by codigo"
            End If
            daSistema = New SqlClient.SqlDataAdapter(cmd, conn)

            ds = New DataSet
            daSistema.Fill(ds)
            pnParcelamento.DataSource = ds.Tables(0).DefaultView
            pnParcelamento.DisplayMember = "coluna12"
            pnParcelamento.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The display text is banco - agencia - descricao, sorted by descricao. Under SQL Server's
    ''' default null handling, a null in any of the three makes the whole text null.
    ''' </summary>
    Sub AlimentaBanco()
        Dim ds As DataSet
        Dim daBanco As SqlClient.SqlDataAdapter

        Try
            daBanco = New SqlClient.SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc" & _
                                                   " order by descricao", conn)

            ds = New DataSet
            daBanco.Fill(ds)
            CmbBanco.DataSource = ds.Tables(0).DefaultView
            CmbBanco.DisplayMember = "nomeadd"
            CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" when at least one taxpayer has the code and "Erro" when none does. The function
    ''' has no declared type, so it returns Object. It opens the shared conn only if closed, but
    ''' closes it afterwards in every case.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Double)
        Dim BuscaCon As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
        BuscaCon.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        BuscaCon.Parameters.AddWithValue("@codigo", codigo)

        BuscaCon.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim numRegs As Integer = BuscaCon.ExecuteScalar

        conn.Close()

        If numRegs = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Delete empties the combo, so its Text becomes "" and the bank condition is left out of the
    ''' query.
    ''' </summary>
    Private Sub CmbBanco_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbBanco.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbBanco.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' A zero from SoNumeros marks the key as rejected, and e.Handled stops it from reaching the
    ''' box.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim wkaux As Int16
        wkaux = Asc(e.KeyChar)
        wkaux = SoNumeros(wkaux)
        If wkaux = 0 Then
            e.Handled = True
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' A non-empty code is checked against the database. When it is found, the combo is set to that
    ''' value; when it is not, the box is emptied and refocused.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        Dim retorno As String
        If TxtContribuinte.Text = "" Then
        Else
            retorno = BuscaContribuinte(TxtContribuinte.Text)
            If retorno = "" Then
                CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text))
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Delete clears both the combo and the code box, so no taxpayer condition remains.
    ''' </summary>
    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The selected code is copied into the code box. Any exception from the assignment is ignored,
    ''' and the box keeps its previous text.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Binding a DataSource selects the first row, so Limpar must run after the three loads. It
    ''' also clears the code box that the first selection filled.
    ''' </summary>
    Private Sub FrmRelBaixasFinan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaSistema()
        AlimentaContribuinte()
        AlimentaBanco()
        Limpar()
    End Sub

    Public Sub Limpar()
        pnParcelamento.SelectedIndex = -1
        CmbBanco.SelectedIndex = -1
        CmbContribuinte.SelectedIndex = -1
        TxtContribuinte.Clear()
    End Sub

    Private Sub CmbBanco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbBanco.SelectedIndexChanged

    End Sub

    Private Sub pnParcelamento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles pnParcelamento.SelectedIndexChanged

    End Sub

    Private Sub pnParcelamento_KeyUp(sender As Object, e As KeyEventArgs) Handles pnParcelamento.KeyUp
        If e.KeyCode = Keys.Delete Then
            pnParcelamento.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Applies the same SoNumeros digit filter as the code box, plus the automatic slashes.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim wkaux As Int16
        wkaux = Asc(e.KeyChar)
        wkaux = SoNumeros(wkaux)
        If wkaux = 0 Then
            e.Handled = True
        End If
        ' The length is checked before the typed key is added. A "/" is appended after the 2nd and
        ' 5th characters, so the digits fill dd/MM/yyyy and end at MaxLength 10. Backspace (8)
        ' and a rejected key do not add a slash.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And Not wkaux = 8 And Not wkaux = 0 Then
            TxtDataIni.Text = TxtDataIni.Text & "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as TxtDataIni_KeyPress, but for the end date.
    ''' </summary>
    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim wkaux As Int16
        wkaux = Asc(e.KeyChar)
        wkaux = SoNumeros(wkaux)
        If wkaux = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And Not wkaux = 8 And Not wkaux = 0 Then
            TxtDataFin.Text = TxtDataFin.Text & "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtDataIni.LostFocus
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub
    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtDataFin.LostFocus
        ValidaData(TxtDataFin, TxtDataFin.Text)

    End Sub

    ''' <summary>
    ''' Picking a date overwrites the matching text box with the picker's display text. That text is
    ''' what CDate and the report variables later read.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub

    Private Sub TxtDataIni_TextChanged(sender As Object, e As EventArgs) Handles TxtDataIni.TextChanged

    End Sub
End Class
