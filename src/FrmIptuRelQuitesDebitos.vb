Imports System.Data.SqlClient
''' <summary>
''' Builds the "paid up to the base date" property-tax report. On Load, the grid is filled with the
''' exemption types and the base-date box gets today's date. The box is filled by typing (slashes
''' are inserted as you type) or from the narrow date picker beside it. Print reads the box and the
''' ticked exemptions and builds one SQL query. It puts that query into the DataBand1 source of the
''' rel_iptu_quitado.mrt template, then compiles and shows the report.
''' </summary>
Public Class FrmIptuRelQuitesDebitos

    Private Sub TxtDataIni_TextChanged(sender As Object, e As EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' ValidaTextBox.SoNumeros returns 0 for a rejected key, and setting Handled drops that
        ' key.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' The slash is appended before the typed character goes in, and the caret moves past it.
        ' So typing 1,5,0,3 gives "15/03", and the MaxLength of 10 fits dd/mm/yyyy.
        If Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5 Then
            If Not KeyAscii = 8 And Not KeyAscii = 0 Then
                TxtDataIni.Text = TxtDataIni.Text + "/"
                TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
            End If
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    ''' <summary>
    ''' The picker is only 14 pixels wide and acts as a dropdown button; its short-format text is
    ''' copied into the box.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub FrmIptuRelQuitesDebitos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregaIsentos()
        ' The date is turned into text using the current culture, and Print later slices that text
        ' by position as dd/mm/yyyy.
        TxtDataIni.Text = Now.Date
    End Sub

    ''' <summary>
    ''' Adds one unchecked row per exemption type of codigo_sistema 2, in code order. Cells are
    ''' added in the designer's column order: check, code, description.
    ''' </summary>
    Sub CarregaIsentos()
        Dim Ds As New DataSet
        Dim rowt As DataGridViewRow
        Dim CheckBoxCell As DataGridViewCheckBoxCell
        Dim codigo As DataGridViewCell
        Dim descricao As DataGridViewCell

        Dim Query As String
        Query = "SELECT * from tb_tipoisencao where codigo_sistema=2 order by codigo"
        Dim da As New SqlDataAdapter(Query, conn)
        da.SelectCommand.CommandTimeout = 120
        da.Fill(Ds)
        ' Clearing first means a reload does not duplicate rows.
        GridItens.Rows.Clear()
        For Each row In Ds.Tables(0).Rows
            rowt = New DataGridViewRow

            '------------------ CHECK ------------
            CheckBoxCell = New DataGridViewCheckBoxCell
            CheckBoxCell.Value = False
            rowt.Cells.Add(CheckBoxCell)
            '----------------------------------------
            codigo = New DataGridViewTextBoxCell
            codigo.Value = row("codigo").ToString()
            rowt.Cells.Add(codigo)

            descricao = New DataGridViewTextBoxCell
            descricao.Value = row("descricao").ToString()
            rowt.Cells.Add(descricao)

            GridItens.Rows.Add(rowt)
            ' DoEvents lets the form repaint between rows while the grid fills.
            My.Application.DoEvents()
            rowt = Nothing
        Next row

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' Only an empty box is rejected here; the format is left to the LostFocus check.
        If TxtDataIni.Text = "" Then
            MsgBox("Data Base Obrigatória!")
            TxtDataIni.Focus()
            Exit Sub
        End If

        ' Rebuilds the date by character position as yyyy-mm-dd, so "20/12/2022" becomes
        ' "2022-12-20", and doubles any quote.
        Dim WkDataBase As String = Replace(Mid(TxtDataIni.Text, 7, 4) & "-" & Mid(TxtDataIni.Text, 4, 2) & "-" & Mid(TxtDataIni.Text, 1, 2), "'", "''")
        Dim WkSql As String = ""
        ' The base query selects active properties (inativo null or 'N') of exercise WkExercicio,
        ' with their taxpayer and street.
        WkSql = "SELECT dbo.tb_cadastro_iptu.exercicio, dbo.tb_cadastro_iptu.cadastro, dbo.tb_logradouro.nome AS logradouro, dbo.tb_cadastro_iptu.numero, " & _
                "dbo.tb_cadastro_iptu.bairro, dbo.tb_contribuinte.codigo AS contribuinte, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.cpf, " & _
                "dbo.tb_contribuinte.rg, " & _
                "( SELECT COUNT (*) FROM tb_cadastro_financeiro AS finan " & _
                "WHERE ( finan.sistema = 2 AND finan.seqsistema = dbo.tb_cadastro_iptu.cadastro ) AND finan.parcela > 0 AND pagamento IS NULL AND vencimento <= '" & WkDataBase & "' " & _
                ") AS atrasadas " & _
                "FROM dbo.tb_cadastro_iptu " & _
                "INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo " & _
                "INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo " & _
                "WHERE dbo.tb_cadastro_iptu.exercicio = " & WkExercicio & " and (dbo.tb_cadastro_iptu.inativo is null or dbo.tb_cadastro_iptu.inativo='N')"

        Dim WkOrdem As String = ""
        ' The first ticked row opens "AND (codigo_isencao IS NULL OR = x", and each later one adds
        ' "OR = y". With 3 and 7 ticked, the result is "AND (... IS NULL OR ... = 3 OR ... = 7)".
        For Each row As DataGridViewRow In GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                If WkOrdem = "" Then
                    WkSql += " AND (tb_cadastro_iptu.codigo_isencao IS NULL OR tb_cadastro_iptu.codigo_isencao = " & row.Cells("codigo").Value & ""
                    WkOrdem = "f"
                Else
                    WkSql += " OR tb_cadastro_iptu.codigo_isencao = " & row.Cells("codigo").Value & ""
                End If
            End If
        Next
        If WkOrdem <> "" Then
            WkSql += ")"
        Else
            ' With nothing ticked, only properties with no exemption are kept.
            WkSql += " AND tb_cadastro_iptu.codigo_isencao IS NULL"
        End If

        ' Keeps only properties that have no unpaid instalment (parcela > 0, pagamento null) due
        ' on or before the base date.
        WkSql = WkSql & " And ( " & _
                "SELECT COUNT (*) FROM tb_cadastro_financeiro AS finan " & _
                "WHERE ( finan.sistema = 2 AND finan.seqsistema = dbo.tb_cadastro_iptu.cadastro ) AND finan.parcela > 0 AND pagamento IS NULL AND vencimento <= '" & WkDataBase & "'" & _
                ") = 0"

        Dim report As New Stimulsoft.Report.StiReport()
        report.Load(wk_caminho_rel + "\rel_iptu_quitado.mrt")
        ' Replaces the template's connections with one "fonte_dados" source built on rel_caminho.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" + WkUsuario
        Dim DataBand1 As Stimulsoft.Report.Components.StiDataBand

        ' The template must have a DataBand1 whose source is an SQL source; otherwise the casts
        ' below fail.
        DataBand1 = CType(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)

        ' Get datasource from DataBand
        Dim sqlSource As Stimulsoft.Report.Dictionary.StiSqlSource = CType(DataBand1.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)

        ' Set new SQL-query
        sqlSource.SqlCommand = WkSql
        report.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        ' The report is compiled before it is shown, so the new query and variables take effect.
        report.Compile()
        report.Show()
    End Sub

End Class
