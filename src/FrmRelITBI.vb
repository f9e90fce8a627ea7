' Prints the ITBI guide listing through a Stimulsoft report template. The print handler loads the
' template and points its data source at the shared connection. It then builds a SELECT whose CASE
' expressions turn coded columns into display labels, appends filters taken from the form, and
' shows the report. A guide number typed in the text box takes precedence over the date range, and
' the TextChanged handler disables the date pickers to match. The key handlers keep unaccepted
' keys out of the number box and let Delete clear the type filter.
Imports System.Data.SqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Base
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Base.Drawing

Public Class FrmRelITBI
    ''' <summary>
    ''' Date order is checked only when no guide number is given, because a number filter replaces
    ''' the date range further down.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim Tipo_Itbi As Integer = 0
        Dim TxtNumero As String = Trim(TxtNumeroGuia.Text)
        If TxtNumero = "" Or TxtNumero = Nothing Then
            If dtpDataInicial.Value > dtpDataFinal.Value Then
                MsgBox("Data Inicial deve ser menor que a Data Final", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        Dim Report As New StiReport
        ' The template is read from the folder held in wk_caminho_rel, so a missing file fails
        ' here before any query is built.
        Report.Load(wk_caminho_rel & "\rel_guias_itbi.mrt")

        ' Clearing first leaves the template with the single connection built from rel_caminho
        ' rather than any connection saved in the file.
        Report.Dictionary.Databases.Clear()
        Report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        ' Shown on the report as the user code and name joined by a hyphen.
        Report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        Dim Cabecalho As StiPageHeaderBand = Report.GetComponentByName("Cabeçalho Datas")
        Dim TxtData As StiText = Report.GetComponentByName("Text7")

        Dim DataBand As StiDataBand = Report.GetComponentByName("DataBand1")
        ' The SQL text built below is assigned to this band's source, replacing the template's own
        ' query rather than extending it.
        Dim FonteDados As StiSqlSource = DataBand.DataSource

        Dim SQL As String = ""

        ' The LEFT JOINs keep guides whose buyer or seller code has no contributor row, with null
        ' names. The fixed condition numero_guia > 0 lets each optional filter be appended with a
        ' leading "and".
        SQL = "SELECT dbo.tb_itbi.numero_guia, " _
        & "( " _
        & "CASE dbo.tb_itbi.tipo_itbi WHEN 0 THEN '1 - Imóvel com lançamento de IPTU' " _
        & "WHEN 1 THEN '2 - Imóvel com lançamento de Incra' " _
        & "END " _
        & ") AS tipo_itbi, " _
        & "dbo.tb_itbi.cadastro, " _
        & "( " _
        & "CASE dbo.tb_itbi.natureza_transacao WHEN 1 THEN '1 - Compra e Venda' " _
        & "WHEN 2 THEN '2 - Compra e Venda com Financiamento' " _
        & "WHEN 3 THEN '3 - Adjudicação' " _
        & "WHEN 4 THEN '4 - Arrematacão' " _
        & "WHEN 5 THEN '5 - Cessão de Direitos Hereditário' " _
        & "END " _
        & ") AS natureza_transacao, " _
        & "dbo.tb_itbi.logradouro, " _
        & "dbo.tb_itbi.numero, " _
        & "dbo.tb_itbi.complemento, " _
        & "dbo.tb_itbi.cidade, " _
        & "dbo.tb_itbi.uf, " _
        & "dbo.tb_itbi.cep, " _
        & "dbo.tb_itbi.contribuinte_vendedor, " _
        & "contribuinte_vendedor.nome AS NomeContVendedor, " _
        & "dbo.tb_itbi.valor_transacao, " _
        & "dbo.tb_itbi.valor_financiado, " _
        & "dbo.tb_itbi.valor_proporcional, " _
        & "dbo.tb_itbi.valor_recolher, " _
        & "( " _
        & "CASE dbo.tb_itbi.tipo_financiamento WHEN - 1 THEN '' " _
        & "WHEN 0 THEN 'Sistema Financeiro de Habitação' " _
        & "WHEN 1 THEN 'Minha Casa Minha Vida' " _
        & "WHEN 2 THEN 'SFI, Carteira Hiportecária, Consórcio, etc' " _
        & "END " _
        & ") AS tipo_financiamento, " _
        & "dbo.tb_itbi.data_transacao, " _
        & "( " _
        & "CASE dbo.tb_itbi.tipo_instrumento WHEN 1 THEN '1 - Particular' " _
        & "WHEN 2 THEN '2 - Público' " _
        & "END " _
        & ") AS tipo_instrumento, " _
        & "( " _
        & "CASE dbo.tb_itbi.totalidade_imovel WHEN 1 THEN 'Sim' " _
        & "WHEN 2 THEN 'Não' " _
        & "END " _
        & ") AS totalidade_imovel, " _
        & "( " _
        & "CASE dbo.tb_itbi.intermediacao WHEN 1 THEN 'Sim' " _
        & "WHEN 2 THEN 'Não' " _
        & "END " _
        & ") AS intermediacao, " _
        & "dbo.tb_itbi.codigo_cartorio, " _
        & "dbo.tb_itbi.matricula, " _
        & "dbo.tb_itbi.alqueires, " _
        & "dbo.tb_itbi.hectares, " _
        & "dbo.tb_itbi.valor_venal, " _
        & "dbo.tb_itbi.valor_venal_instrumento, " _
        & "dbo.tb_itbi.incra, " _
        & "dbo.tb_itbi.contribuinte_comprador, " _
        & "contribuinte_comprador.nome AS NomeContComprador, " _
        & "dbo.tb_itbi.vendedor, " _
        & "dbo.tb_itbi.dados_imovel, " _
        & "dbo.tb_itbi.valor_corretagem, " _
        & "dbo.tb_itbi.bairro_imovel, " _
        & "dbo.tb_itbi.quadra_imovel, " _
        & "dbo.tb_itbi.lote_imovel, " _
        & "dbo.tb_itbi.data_exclusao, " _
        & "dbo.tb_itbi.usuario_exclusao, " _
        & "dbo.tb_itbi.data, " _
        & "dbo.tb_itbi.usuario " _
        & "FROM dbo.tb_itbi " _
        & "LEFT JOIN dbo.tb_contribuinte AS contribuinte_vendedor ON dbo.tb_itbi.contribuinte_vendedor = contribuinte_vendedor.codigo " _
        & "LEFT JOIN dbo.tb_contribuinte AS contribuinte_comprador ON dbo.tb_itbi.contribuinte_comprador = contribuinte_comprador.codigo " _
        & "WHERE dbo.tb_itbi.numero_guia > 0"

        If TxtNumeroGuia.Text = "" Then
            ' Converting to DATE drops the time part, so BETWEEN takes records from anywhere
            ' within the final day. The bounds are sent as yyyy-MM-dd text.
            SQL = SQL & " and (CONVERT (DATE, dbo.tb_itbi.data, 103) BETWEEN '" & Format(dtpDataInicial.Value, "yyyy-MM-dd") & "' AND '" & Format(dtpDataFinal.Value, "yyyy-MM-dd") & "')"
        Else
            ' Val reads digits up to the first non-digit and CLng turns them into a whole number,
            ' so only a number is placed in the query.
            SQL = SQL & " and dbo.tb_itbi.numero_guia = " & CLng(Val(TxtNumeroGuia.Text))
        End If


        If CmbTipo_Itbi.Text <> "" Then
            ' Only the first character of the combo text is used. Text starting with "1" adds
            ' tipo_itbi = 1, while a leading digit of 2 or more adds no filter and lists both
            ' types.
            Tipo_Itbi = CInt(Mid(CmbTipo_Itbi.Text, 1, 1))
            If Tipo_Itbi < 2 Then
                SQL = SQL & " and dbo.tb_itbi.tipo_itbi = " & Tipo_Itbi
            End If
        End If


        FonteDados.SqlCommand = SQL

        ' The dates are assigned after Compile, so they go to the compiled report instance. The
        ' pickers' display text is passed, not their Value.
        Report.Compile()
        Report("InicialData") = dtpDataInicial.Text
        Report("FinalData") = dtpDataFinal.Text
        Report.Show()
    End Sub

    Private Sub TxtNumeroGuia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNumeroGuia.KeyPress
        Dim vchar As Short = CShort(Asc(e.KeyChar))
        ' A zero from SoNumeros marks the key as rejected, and setting Handled stops it from
        ' reaching the box.
        vchar = ValidaTextBox.SoNumeros(vchar)
        If vchar = 0 Then e.Handled = True
    End Sub

    Private Sub TxtNumeroGuia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNumeroGuia.TextChanged
        ' Keeps the pickers in step with the print handler, which ignores the dates whenever a
        ' number is present.
        If TxtNumeroGuia.Text = "" Then
            dtpDataInicial.Enabled = True
            dtpDataFinal.Enabled = True
        Else
            dtpDataInicial.Enabled = False
            dtpDataFinal.Enabled = False
        End If
    End Sub

    Private Sub CmbTipo_Itbi_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbTipo_Itbi.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Clearing the selection empties the combo text, so printing then skips the type
            ' filter.
            CmbTipo_Itbi.SelectedIndex = -1
        End If
    End Sub
End Class
