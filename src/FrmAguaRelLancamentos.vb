Imports System.Data.SqlClient
Imports System.Math
Imports Stimulsoft.Report
''' <summary>
''' Loads the taxpayer and neighbourhood lists into the two combos, then turns the chosen period and
''' filters into one SQL statement that replaces the query of a Stimulsoft report template before
''' showing it. The taxpayer code box and the taxpayer combo are kept in step by their handlers:
''' leaving the box with a known code selects that code in the combo, picking in the combo writes
''' the code back, and clearing either clears the other. Periods are compared as year * 100 + month
''' both here and in the SQL. All database access goes through the shared connection conn.
''' </summary>
Public Class FrmAguaRelLancamentos


    ''' <summary>
    ''' Both combos must be bound before limpar runs, because limpar resets their selection and also
    ''' wipes the designer's "2022"/"01" defaults and any code the combo wrote into TxtContribuinte
    ''' while binding.
    ''' </summary>
    Private Sub FrmAguaRelLancamentos_Load(sender As Object, e As EventArgs) Handles Me.Load
        AlimentaContribuinte()
        AlimentaBairro()
        limpar()
    End Sub

    Sub limpar()
        TxtAnoIni.Text = ""
        TxtMesIni.Text = ""
        TxtAnoFin.Text = ""
        TxtMesFin.Text = ""
        TxtContribuinte.Text = ""
        CmbContribuinte.SelectedValue = -1
        CmbBairro.SelectedValue = -1
    End Sub
    Sub AlimentaContribuinte()

        Dim rows As Integer
        Try
            ' Only taxpayers with no dt_exclusao are listed, by name. The combo value is codigo,
            ' so SelectedValue is the code that Button1_Click puts into the query. Any error is
            ' caught and ignored, leaving the combo empty with no message.
            Dim data As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)

            Dim dataset As New DataSet
            data.Fill(dataset)
            CmbContribuinte.DataSource = dataset.Tables(0).DefaultView
            CmbContribuinte.DisplayMember = "nome"
            CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The typed character's code goes through ValidaTextBox.SoNumeros. Any key it maps to 0 is
    ''' discarded. The year and month boxes use the same filter.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim wTecla As Int16
        wTecla = Asc(e.KeyChar)
        wTecla = ValidaTextBox.SoNumeros(wTecla)
        If wTecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' BuscaContribuinte returns "" when the code exists, so an empty result means found. Selecting
    ''' that value in the combo fires its SelectedIndexChanged, which writes the same code back into
    ''' this box.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            If BuscaContribuinte(TxtContribuinte.Text) = "" Then
                CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text))
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts rows with the given code in tb_contribuinte, ignoring dt_exclusao. A deleted taxpayer
    ''' therefore counts as found here, though the combo has no item for it. Opens conn only if it
    ''' is closed, and always closes it afterwards.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Double)

        Dim rows As Integer
        Dim comm As New SqlCommand("", conn)
        comm.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        rows = comm.ExecuteScalar()
        conn.Close()

        ' The sense is inverted: 0 rows gives "Erro", one or more gives "".
        If rows = 0 Then
            BuscaContribuinte = "Erro"
        Else
            BuscaContribuinte = ""
        End If

    End Function

    ''' <summary>
    ''' Emptying the code box also drops the combo selection, so the two never disagree.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Delete clears both the combo and the code box, so no taxpayer filter is applied.
    ''' </summary>
    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected code into the code box. A conversion failure is swallowed, leaving the
    ''' box as it was.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If TxtAnoIni.Text = "" Or TxtAnoFin.Text = "" Then
            MsgBox("Ano Inicial e Ano Final Obrigatório!")
            Exit Sub
        End If

        If TxtMesIni.Text = "" Or TxtMesFin.Text = "" Then
            MsgBox("Mês Inicial e Mês Final Obrigatório!")
            Exit Sub
        End If

        ' Encodes each period as year * 100 + month so a plain integer comparison orders them. For
        ' example, 2022/03 gives 202203 and 2023/01 gives 202301, so the end comes after the
        ' start.
        Dim wdatini As Integer = CInt(TxtAnoIni.Text) * 100 + CInt(TxtMesIni.Text)
        Dim wdatfin As Integer = CInt(TxtAnoFin.Text) * 100 + CInt(TxtMesFin.Text)

        If wdatfin < wdatini Then
            MsgBox("Erro - Ano\Mês Final menor que Ano\Mês Inicial!")
            Exit Sub
        End If

        Dim vsql As String = ""

        ' The fixed filters sistema=1 and cddivida=0 always apply. tb_cadlig_agua is joined on
        ' seqsistema = cadastro only so the neighbourhood filter below can reach its bairro
        ' column.
        vsql = "SELECT tb_cadastro_financeiro.contribuinte, tb_cadastro_financeiro.sistema, tb_cadastro_financeiro.seqsistema, tb_cadastro_financeiro.ano, tb_cadastro_financeiro.mes, tb_cadastro_financeiro.parcela, tb_cadastro_financeiro.cddivida, tb_cadastro_financeiro.cdsubdivida, tb_cadastro_financeiro.valor, tb_cadastro_financeiro.vencimento, tb_cadastro_financeiro.valor_pago, tb_cadastro_financeiro.valor_desconto, tb_cadastro_financeiro.valor_juros, tb_cadastro_financeiro.valor_correcao, tb_cadastro_financeiro.valor_outros, tb_cadastro_financeiro.pagamento, tb_cadastro_financeiro.data_credito, tb_cadastro_financeiro.id_banco_baixa, tb_cadastro_financeiro.valor_multa, tb_cadastro_financeiro.tipo_baixa, tb_cadastro_financeiro.nossonumero, tb_contribuinte.nome, tb_contribuinte.cpf, tb_cadbanc.banco, tb_cadbanc.agencia, tb_cadbanc.descricao AS descr_banco, tb_sistemas.descricao AS descr_sistema, tb_cadbanc.conta " &
             "FROM tb_cadastro_financeiro LEFT JOIN tb_contribuinte ON tb_cadastro_financeiro.contribuinte = tb_contribuinte.codigo LEFT JOIN tb_cadbanc ON tb_cadastro_financeiro.id_banco_baixa = tb_cadbanc.id LEFT JOIN tb_sistemas ON tb_cadastro_financeiro.sistema = tb_sistemas.codigo LEFT JOIN tb_cadlig_agua on tb_cadastro_financeiro.seqsistema = tb_cadlig_agua.cadastro " &
             "WHERE tb_cadastro_financeiro.sistema=1 and tb_cadastro_financeiro.cddivida=0"

        ' Uses the same encoding as wdatini/wdatfin. BETWEEN includes both end months.
        vsql = vsql & " and (ano * 100 + mes) BETWEEN " & wdatini & " AND " & wdatfin & ""

        ' When checked, keeps only rows with pagamento set and with data_parcelamento and
        ' data_cancelamento both null. When unchecked, no payment condition is added at all.
        If ChPagos.Checked = True Then
            vsql = vsql & " and not tb_cadastro_financeiro.pagamento is null and tb_cadastro_financeiro.data_parcelamento is null and tb_cadastro_financeiro.data_cancelamento is null"
        End If

        ' The test is on the combo text, but the value concatenated into the SQL is the selected
        ' code; text that matches no item selects none, and the report is not built.
        If CmbContribuinte.Text <> "" Then
            If CmbContribuinte.SelectedValue Is Nothing Then
                MsgBox("Contribuinte não Cadastrado!")
                Exit Sub
            End If
            vsql = vsql & " and tb_cadastro_financeiro.contribuinte  = " & CmbContribuinte.SelectedValue
        End If

        If CmbBairro.Text <> "" Then
            ' Doubling single quotes keeps a neighbourhood name containing an apostrophe inside
            ' the SQL literal.
            vsql = vsql & " and tb_cadlig_agua.bairro = '" & CmbBairro.Text.Replace("'", "''") & "'"
        End If


        Dim report As New StiReport

        report.Load(wk_caminho_rel & "\rel_lancamentos_agua.mrt")

        ' The template's connections are replaced by one named "fonte_dados" built from
        ' rel_caminho. That name must match the one the template's data sources refer to.
        report.Dictionary.Databases.Clear()

        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))


        ' The detail band's data source is treated as an StiSqlSource. Its command becomes vsql
        ' and its timeout 120 seconds.
        Dim wBanda = DirectCast(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)

        Dim q = DirectCast(wBanda.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)
        q.CommandTimeout = 120

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        q.SqlCommand = vsql

        Dim wfiltro = DirectCast(report.GetComponentByName("Text49"), Stimulsoft.Report.Components.StiText)

        Dim wtextofiltro = "Filtro:"

        ' Resumido disables the detail band, so only the template's other bands print.
        If RaResumido.Checked = True Then
            wBanda.Enabled = False
        End If

        report.Dictionary.Variables("wdataini").Value = TxtAnoIni.Text & "\" & TxtMesIni.Text
        report.Dictionary.Variables("wdatafin").Value = TxtAnoFin.Text & "\" & TxtMesFin.Text

        ' Only the words " e Contribuinte" are added, not the taxpayer's name. This test differs
        ' from the one that added the SQL filter, which checks CmbContribuinte.Text.
        If TxtContribuinte.Text <> "" And CmbContribuinte.SelectedValue <> -1 Then
            wtextofiltro = wtextofiltro & " e Contribuinte"
        Else

        End If
        If CmbBairro.Text <> "" Then
            wtextofiltro = wtextofiltro & " Bairro: " & CmbBairro.Text
        End If

        wfiltro.Text.Value = wtextofiltro

        ' All dictionary, variable and component changes above are made before Compile, so the
        ' compiled report shown uses them.
        report.Compile()
        report.Show()
    End Sub

    Private Sub TxtAnoIni_TextChanged(sender As Object, e As EventArgs) Handles TxtAnoIni.TextChanged

    End Sub
    ''' <summary>
    ''' Lists each distinct neighbourhood once, ordered. Display and value are the same text, and
    ''' Button1_Click filters on that text. Errors are caught and ignored.
    ''' </summary>
    Sub AlimentaBairro()

        Dim rows As Integer
        Try
            Dim data As New SqlDataAdapter("select distinct bairro as descr from tb_cadlig_agua order by bairro", conn)
            Dim dataset As New DataSet
            data.Fill(dataset)
            CmbBairro.DataSource = dataset.Tables(0).DefaultView
            CmbBairro.DisplayMember = "descr"
            CmbBairro.ValueMember = "descr"
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtAnoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoIni.KeyPress
        Dim wTecla As Int16
        wTecla = Asc(e.KeyChar)
        wTecla = ValidaTextBox.SoNumeros(wTecla)
        If wTecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMesIni_TextChanged(sender As Object, e As EventArgs) Handles TxtMesIni.TextChanged

    End Sub

    Private Sub TxtMesIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMesIni.KeyPress
        Dim wTecla As Int16
        wTecla = Asc(e.KeyChar)
        wTecla = ValidaTextBox.SoNumeros(wTecla)
        If wTecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtAnoFin_TextChanged(sender As Object, e As EventArgs) Handles TxtAnoFin.TextChanged

    End Sub

    Private Sub TxtAnoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoFin.KeyPress
        Dim wTecla As Int16
        wTecla = Asc(e.KeyChar)
        wTecla = ValidaTextBox.SoNumeros(wTecla)
        If wTecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMesFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMesFin.KeyPress
        Dim wTecla As Int16
        wTecla = Asc(e.KeyChar)
        wTecla = ValidaTextBox.SoNumeros(wTecla)
        If wTecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs when the box loses focus. A month outside 1 to 12 is rejected, then the box is cleared
    ''' and refocused.
    ''' </summary>
    Private Sub TxtMesIni_LostFocus(sender As Object, e As EventArgs) Handles TxtMesIni.LostFocus
        If TxtMesIni.Text <> "" Then
            Dim wMes As Integer = TxtMesIni.Text
            If wMes < 1 Or wMes > 12 Then
                MsgBox("Mês Inicial Inválido!")
                TxtMesIni.Text = ""
                TxtMesIni.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMesFin_TextChanged(sender As Object, e As EventArgs) Handles TxtMesFin.TextChanged

    End Sub

    Private Sub TxtMesFin_LostFocus(sender As Object, e As EventArgs) Handles TxtMesFin.LostFocus
        If TxtMesFin.Text <> "" Then
            Dim wMes As Integer = TxtMesFin.Text
            If wMes < 1 Or wMes > 12 Then
                MsgBox("Mês Final Inválido!")
                TxtMesFin.Text = ""
                TxtMesFin.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete clears the selection, which empties CmbBairro.Text, so neither the query nor the
    ''' caption gets a neighbourhood filter.
    ''' </summary>
    Private Sub CmbBairro_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbBairro.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbBairro.SelectedIndex = -1
        End If
    End Sub
End Class
