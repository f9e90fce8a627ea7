' Builds the water-account entries report, filtered by year/month range, taxpayer, neighbourhood
' and paid status. On load, both combos are filled from the database and then every filter is
' cleared. The taxpayer code box and the taxpayer combo mirror each other through their change
' events. Button1_Click checks the inputs, assembles the SQL text and hands it to a Stimulsoft
' report template, which compiles and displays the result. Queries use the shared connection
' `conn`, and report paths and user data come from module-level values.
Imports System.Data.SqlClient

Public Class FrmAguaRelLancamentos
    Private Sub FrmAguaRelLancamentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combos are filled before limpar runs, because binding a data source selects the
        ' first row; limpar afterwards resets both combos to no selection.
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
        ' Setting SelectedValue to -1 clears the combo only when no bound row carries the value
        ' -1; the later checks in the handlers compare against this same value.
        CmbContribuinte.SelectedValue = -1
        CmbBairro.SelectedValue = -1
    End Sub

    Sub AlimentaContribuinte()
        Try
            ' Only taxpayers whose dt_exclusao is null are listed, sorted by name, so a code that
            ' exists only on an excluded record has no item in the combo.
            Dim xpesquisa As String = "select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome"
            Dim cmd As New SqlDataAdapter(xpesquisa, conn)
            Dim ds As New DataSet()
            cmd.Fill(ds)
            CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            CmbContribuinte.DisplayMember = "nome"
            CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim AsciiCode As Short
        AsciiCode = Asc(e.KeyChar)
        AsciiCode = ValidaTextBox.SoNumeros(AsciiCode) 'chama sub rotina que permite apenas numeros
        If AsciiCode = 0 Then e.Handled = True   'Cancela a tecla digitada
    End Sub

    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        Dim xExiste As String
        If TxtContribuinte.Text = "" Then Exit Sub
        ' BuscaContribuinte signals success with an empty string and failure with "Erro". For
        ' example, code 15 with one matching row returns "", and the combo then selects the item
        ' whose codigo is 15.
        xExiste = BuscaContribuinte(TxtContribuinte.Text)
        If xExiste = "" Then 'Se contribuinte Existir retorno em branco
            CmbContribuinte.SelectedValue = TxtContribuinte.Text
        Else
            MsgBox("Contribuinte não Cadastrado!")
            TxtContribuinte.Text = ""
            TxtContribuinte.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The text is converted to Double when passed in, and the count includes excluded taxpayers,
    ''' which the combo does not list. The return value has no declared type and holds a String.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Double)
        Dim cmdA As New SqlCommand("", conn)
        Dim xexiste As Integer
        cmdA.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmdA.Connection = conn
        ' The connection is opened only if it is closed, but it is always closed afterwards,
        ' whatever its state was on entry.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        xexiste = cmdA.ExecuteScalar
        conn.Close()
        If xexiste = 0 Then
            BuscaContribuinte = "Erro" 'Senão Existir Retorno Erro
        Else
            BuscaContribuinte = ""
        End If
    End Function

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        ' Only an empty box affects the combo, so this handler and
        ' CmbContribuinte_SelectedIndexChanged do not feed back into each other in a loop.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' The selected code is copied into the box; a failed conversion is ignored and leaves
            ' the box as it was.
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

        Dim xDatainicio As Integer
        Dim xDatafinal As Integer

        ' Year and month are packed as year*100+month, so periods compare as integers. For
        ' example, 2023/11 gives 202311 and 2024/02 gives 202402, and 202402 >= 202311 passes.
        ' Months are range-checked only in the LostFocus handlers, not here.
        xDatainicio = CInt(TxtAnoIni.Text) * 100 + CInt(TxtMesIni.Text)
        xDatafinal = CInt(TxtAnoFin.Text) * 100 + CInt(TxtMesFin.Text)

        If xDatafinal < xDatainicio Then
            MsgBox("Erro - Ano\Mês Final menor que Ano\Mês Inicial!")
            Exit Sub
        End If

        Dim xSQL As String = ""

        ' The LEFT JOIN to tb_cadlig_agua exists so the neighbourhood filter can reach bairro;
        ' once that filter is added, rows without a water connection drop out.
        xSQL = "SELECT tb_cadastro_financeiro.contribuinte, tb_cadastro_financeiro.sistema, tb_cadastro_financeiro.seqsistema, tb_cadastro_financeiro.ano, tb_cadastro_financeiro.mes, tb_cadastro_financeiro.parcela, tb_cadastro_financeiro.cddivida, tb_cadastro_financeiro.cdsubdivida, tb_cadastro_financeiro.valor, " _
& "tb_cadastro_financeiro.vencimento, tb_cadastro_financeiro.valor_pago, tb_cadastro_financeiro.valor_desconto, tb_cadastro_financeiro.valor_juros, tb_cadastro_financeiro.valor_correcao, tb_cadastro_financeiro.valor_outros, tb_cadastro_financeiro.pagamento, tb_cadastro_financeiro.data_credito, " _
& "tb_cadastro_financeiro.id_banco_baixa, tb_cadastro_financeiro.valor_multa, tb_cadastro_financeiro.tipo_baixa, tb_cadastro_financeiro.nossonumero, tb_contribuinte.nome, tb_contribuinte.cpf, tb_cadbanc.banco, tb_cadbanc.agencia, tb_cadbanc.descricao AS descr_banco, " _
& "tb_sistemas.descricao AS descr_sistema, tb_cadbanc.conta " _
& "FROM tb_cadastro_financeiro " _
& "LEFT JOIN tb_contribuinte ON tb_cadastro_financeiro.contribuinte = tb_contribuinte.codigo " _
& "LEFT JOIN tb_cadbanc ON tb_cadastro_financeiro.id_banco_baixa = tb_cadbanc.id " _
& "LEFT JOIN tb_sistemas ON tb_cadastro_financeiro.sistema = tb_sistemas.codigo " _
& "LEFT JOIN tb_cadlig_agua on tb_cadastro_financeiro.seqsistema = tb_cadlig_agua.cadastro " _
& "WHERE tb_cadastro_financeiro.sistema=1 and tb_cadastro_financeiro.cddivida=0"

        ' BETWEEN includes both ends, so entries from the first and the last month are reported.
        xSQL = xSQL & " and CONVERT(INTEGER, ano) * 100 + CONVERT(INTEGER, mes) BETWEEN " & xDatainicio & " AND " & xDatafinal & ""

        ' With "paid" checked, only rows with a payment date that are neither in an installment
        ' plan nor cancelled remain.
        If ChPagos.Checked = True Then
            xSQL = xSQL & " and not tb_cadastro_financeiro.pagamento is null and tb_cadastro_financeiro.data_parcelamento is null and tb_cadastro_financeiro.data_cancelamento is null"
        End If

        ' The filter applies whenever the combo shows text, and it uses the selected code; text
        ' that matches no item selects none, and the report is not built.
        If CmbContribuinte.Text <> "" Then
            If CmbContribuinte.SelectedValue Is Nothing Then
                MsgBox("Contribuinte não Cadastrado!")
                Exit Sub
            End If
            xSQL = xSQL & " and tb_cadastro_financeiro.contribuinte  = " & CmbContribuinte.SelectedValue
        End If

        If CmbBairro.Text <> "" Then
            ' Single quotes are doubled so a neighbourhood name such as D'Ávila stays a single SQL
            ' literal.
            xSQL = xSQL & " and tb_cadlig_agua.bairro = '" & CmbBairro.Text.Replace("'", "''") & "'"
        End If

        Dim rep As New Stimulsoft.Report.StiReport

        ' The template file must exist under wk_caminho_rel, and it must contain DataBand1 and
        ' Text49, or the casts below fail.
        rep.Load(wk_caminho_rel & "\rel_lancamentos_agua.mrt")
        ' The template's own connections are removed and replaced by one named "fonte_dados" that
        ' uses rel_caminho, so the report always runs against the configured database.
        rep.Dictionary.Databases.Clear()


        rep.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        Dim db As Stimulsoft.Report.Components.StiDataBand = rep.GetComponentByName("DataBand1")
        Dim ConSql As Stimulsoft.Report.Dictionary.StiSqlSource = db.DataSource
        ConSql.CommandTimeout = 120 'aumenta o tempo de espera da consulta
        rep.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' The assembled SQL replaces the DataBand1 source query and runs with the 120-second
        ' timeout set above.
        ConSql.SqlCommand = xSQL

        Dim txt As Stimulsoft.Report.Components.StiText = rep.GetComponentByName("Text49")
        Dim xfiltro As String = "Filtro:"

        ' The summary option disables the detail band, so only the template's other bands print.
        If RaResumido.Checked = True Then
            db.Enabled = False
        End If

        ' The period is shown as "year\month" exactly as typed, for example "2024\2".
        rep.Dictionary.Variables("wdataini").Value = TxtAnoIni.Text & "\" & TxtMesIni.Text
        rep.Dictionary.Variables("wdatafin").Value = TxtAnoFin.Text & "\" & TxtMesFin.Text

        ' This label check differs from the SQL filter check above: it looks at the code box and
        ' the -1 value, not at the combo text.
        If TxtContribuinte.Text <> "" And CmbContribuinte.SelectedValue <> -1 Then
            xfiltro = xfiltro & " e Contribuinte"
        End If

        If CmbBairro.Text <> "" Then
            xfiltro = xfiltro & " Bairro: " & CmbBairro.Text
        End If

        txt.Text.Value = xfiltro

        rep.Compile()
        rep.Show()
    End Sub

    Private Sub TxtAnoIni_TextChanged(sender As Object, e As EventArgs) Handles TxtAnoIni.TextChanged

    End Sub

    Sub AlimentaBairro()
        Try
            ' Each distinct neighbourhood name serves as both display text and value, so the
            ' filter compares names directly.
            Dim xcmd As New SqlDataAdapter("select distinct bairro as descr from tb_cadlig_agua order by bairro", conn)
            Dim xds As New DataSet()
            xcmd.Fill(xds)
            CmbBairro.DataSource = xds.Tables(0).DefaultView
            CmbBairro.DisplayMember = "descr"
            CmbBairro.ValueMember = "descr"
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtAnoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoIni.KeyPress
        Dim AsciiCode As Short
        AsciiCode = Asc(e.KeyChar)
        AsciiCode = ValidaTextBox.SoNumeros(AsciiCode) 'chama sub rotina que permite apenas numeros
        If AsciiCode = 0 Then e.Handled = True   'Cancela a tecla digitada
    End Sub

    Private Sub TxtMesIni_TextChanged(sender As Object, e As EventArgs) Handles TxtMesIni.TextChanged

    End Sub

    Private Sub TxtMesIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMesIni.KeyPress
        Dim AsciiCode As Short
        AsciiCode = Asc(e.KeyChar)
        AsciiCode = ValidaTextBox.SoNumeros(AsciiCode) 'chama sub rotina que permite apenas numeros
        If AsciiCode = 0 Then e.Handled = True   'Cancela a tecla digitada
    End Sub

    Private Sub TxtAnoFin_TextChanged(sender As Object, e As EventArgs) Handles TxtAnoFin.TextChanged

    End Sub

    Private Sub TxtAnoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoFin.KeyPress
        Dim AsciiCode As Short
        AsciiCode = Asc(e.KeyChar)
        AsciiCode = ValidaTextBox.SoNumeros(AsciiCode) 'chama sub rotina que permite apenas numeros
        If AsciiCode = 0 Then e.Handled = True   'Cancela a tecla digitada
    End Sub

    Private Sub TxtMesFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMesFin.KeyPress
        Dim AsciiCode As Short
        AsciiCode = Asc(e.KeyChar)
        AsciiCode = ValidaTextBox.SoNumeros(AsciiCode) 'chama sub rotina que permite apenas numeros
        If AsciiCode = 0 Then e.Handled = True   'Cancela a tecla digitada
    End Sub

    Private Sub TxtMesIni_LostFocus(sender As Object, e As EventArgs) Handles TxtMesIni.LostFocus
        If TxtMesIni.Text = "" Then Exit Sub
        Dim xmes As Integer
        ' An empty box is accepted here and rejected later by Button1_Click. Any value outside
        ' 1..12, such as 0 or 13, is cleared and focus returns to the box.
        xmes = CInt(TxtMesIni.Text)
        If xmes < 1 Or xmes > 12 Then
            MsgBox("Mês Inicial Inválido!")
            TxtMesIni.Text = ""
            TxtMesIni.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TxtMesFin_TextChanged(sender As Object, e As EventArgs) Handles TxtMesFin.TextChanged

    End Sub

    Private Sub TxtMesFin_LostFocus(sender As Object, e As EventArgs) Handles TxtMesFin.LostFocus
        If TxtMesFin.Text = "" Then Exit Sub
        Dim xmes As Integer
        ' Same rule as for the start month: only 1 through 12 is kept.
        xmes = CInt(TxtMesFin.Text)
        If xmes < 1 Or xmes > 12 Then
            MsgBox("Mês Final Inválido!")
            TxtMesFin.Text = ""
            TxtMesFin.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub CmbBairro_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbBairro.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' With no item selected, the neighbourhood filter still depends on CmbBairro.Text,
            ' which Button1_Click reads rather than the selected value.
            CmbBairro.SelectedIndex = -1
        End If
    End Sub
End Class
