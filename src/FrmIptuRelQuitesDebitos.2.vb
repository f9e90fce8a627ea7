' Builds and shows a report of active property-tax registrations for the current exercise that
' have no overdue unpaid installments as of a typed base date. On load, the grid of exemption
' types is filled from the database and the date box defaults to today. The date box inserts
' slashes as the user types and can also be set from a date picker. On print, the checked
' exemption codes and the base date are turned into a SQL command that replaces the data band's
' source before the report is compiled and shown.
Imports System.Windows.Forms

Public Class FrmIptuRelQuitesDebitos

#Region "DECLARACAO"

#Region "TXTDATA"

    Private Sub TxtDataIni_TextChanged(sender As Object, e As EventArgs) Handles TxtDataIni.TextChanged
    End Sub

    ''' <summary>
    ''' Each key goes through SoNumeros, and a zero result suppresses it. When the text is two or
    ''' five characters long, a slash is appended, so typing 15032024 yields 15/03/2024. Backspace
    ''' (code 8) does not trigger the slash.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim wn_tecla As Short

        wn_tecla = Asc(e.KeyChar)
        wn_tecla = SoNumeros(wn_tecla)
        If wn_tecla = 0 Then e.Handled = True

        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And wn_tecla <> 8 Then
            TxtDataIni.Text = (TxtDataIni.Text + "/")
            ' Moves the caret past the added slash so the next digit lands after it.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub dtDataInicial_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

#End Region

#Region "FORM"

    Private Sub FrmIptuRelQuitesDebitos_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        CarregaIsentos()
        TxtDataIni.Text = Now.Date
    End Sub

    ''' <summary>
    ''' Rows are built as checkbox, code and description cells in that order, matching the grid
    ''' columns that btnImprimir reads by the names "seleciona" and "codigo". The grid is cleared
    ''' first, so calling this again does not duplicate rows.
    ''' </summary>
    Public Sub CarregaIsentos()

        Dim dataRow As DataRow
        Dim row As DataGridViewRow
        Dim cellSeleciona As DataGridViewCheckBoxCell
        Dim cellCodigo As DataGridViewCell
        Dim cellDescricao As DataGridViewCell
        Dim varDs As New DataSet
        Dim WKSql As String

        WKSql = "SELECT * from tb_tipoisencao where codigo_sistema=2 order by codigo"
        Dim da As New SqlClient.SqlDataAdapter(WKSql, conn)
        ' Allows up to 120 seconds for the query.
        da.SelectCommand.CommandTimeout = 120
        da.Fill(varDs)

        GridItens.Rows.Clear()
        For Each dataRow In varDs.Tables(0).Rows
            row = New DataGridViewRow

            cellSeleciona = New DataGridViewCheckBoxCell
            cellSeleciona.Value = False
            row.Cells.Add(cellSeleciona)

            cellCodigo = New DataGridViewTextBoxCell
            cellCodigo.Value = dataRow.Item("codigo").ToString
            row.Cells.Add(cellCodigo)

            cellDescricao = New DataGridViewTextBoxCell
            cellDescricao.Value = dataRow.Item("descricao").ToString
            row.Cells.Add(cellDescricao)

            GridItens.Rows.Add(row)
            ' Lets the form process pending messages while rows are added.
            Application.DoEvents()
            row = Nothing
        Next

    End Sub

#End Region

#Region "IMPRIMIR"

    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        Dim var_where As String
        Dim wreport As Stimulsoft.Report.StiReport
        Dim wdatabasedet As Stimulsoft.Report.Components.StiDataBand
        Dim wsql As Stimulsoft.Report.Dictionary.StiSqlSource

        If TxtDataIni.Text = "" Then
            MsgBox("Data Base Obrigatória!")
            TxtDataIni.Focus()
            Exit Sub
        End If

        var_where = ""

        '------------------------------------
        '--- Carregando Relatório
        '------------------------------------

        wreport = New Stimulsoft.Report.StiReport()
        ' The template is loaded from the wk_caminho_rel folder. Its databases are replaced by a
        ' single "fonte_dados" connection built from rel_caminho.
        wreport.Load(wk_caminho_rel & "\rel_iptu_quitado.mrt")
        wreport.Dictionary.Databases.Clear()
        wreport.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        wreport.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) + "-" + WkUsuario

        wdatabasedet = wreport.GetComponentByName("DataBand1")
        wsql = wdatabasedet.DataSource

        ' Converts dd/mm/yyyy to yyyy-mm-dd by fixed positions, so 15/03/2024 becomes 2024-03-15.
        ' Single quotes are doubled for the SQL literal, and the text must have exactly this
        ' layout.
        Dim wDataBase As String = Replace(Mid(TxtDataIni.Text, 7, 4) & "-" & Mid(TxtDataIni.Text, 4, 2) & "-" & Mid(TxtDataIni.Text, 1, 2), "'", "''")

        ' The base query selects active registrations (inativo null or 'N') of WkExercicio. It
        ' also returns as atrasadas the count of unpaid installments with parcela above zero that
        ' fall due on or before the base date.
        var_where = "SELECT dbo.tb_cadastro_iptu.exercicio, dbo.tb_cadastro_iptu.cadastro, dbo.tb_logradouro.nome AS logradouro, dbo.tb_cadastro_iptu.numero, dbo.tb_cadastro_iptu.bairro, dbo.tb_contribuinte.codigo AS contribuinte, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.cpf, dbo.tb_contribuinte.rg, " & _
                    "( SELECT COUNT (*) FROM tb_cadastro_financeiro AS finan WHERE ( finan.sistema = 2 AND finan.seqsistema = dbo.tb_cadastro_iptu.cadastro ) AND finan.parcela > 0 AND pagamento IS NULL AND vencimento <= '" & wDataBase & "' ) AS atrasadas " & _
                    "FROM dbo.tb_cadastro_iptu INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_iptu.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_logradouro ON dbo.tb_cadastro_iptu.codigo_logradouro = dbo.tb_logradouro.codigo " & _
                    "WHERE dbo.tb_cadastro_iptu.exercicio = " & WkExercicio & " and (dbo.tb_cadastro_iptu.inativo is null or dbo.tb_cadastro_iptu.inativo='N')"

        Dim Filtro As String = ""
        ' The first checked code opens the group with the IS NULL test; later codes add OR
        ' clauses. With codes 3 and 5 checked, the clause becomes AND (codigo_isencao IS NULL OR
        ' codigo_isencao = 3 OR codigo_isencao = 5).
        For Each row As DataGridViewRow In GridItens.Rows
            If row.Cells("seleciona").Value = True Then
                If Filtro = "" Then
                    var_where = var_where + " AND (tb_cadastro_iptu.codigo_isencao IS NULL OR tb_cadastro_iptu.codigo_isencao = " & row.Cells("codigo").Value & ""
                    Filtro = "f"
                Else
                    var_where = var_where + " OR tb_cadastro_iptu.codigo_isencao = " & row.Cells("codigo").Value & ""
                End If
            End If
        Next

        ' Closes the group. When nothing is checked, only registrations without an exemption code
        ' are kept.
        If Filtro <> "" Then
            var_where = var_where & ")"
        Else
            var_where = var_where & " AND tb_cadastro_iptu.codigo_isencao IS NULL"
        End If

        ' Keeps only registrations whose overdue count is zero, so every printed row shows
        ' atrasadas as 0.
        var_where = var_where & " And ( SELECT COUNT (*) FROM tb_cadastro_financeiro AS finan WHERE ( finan.sistema = 2 AND finan.seqsistema = dbo.tb_cadastro_iptu.cadastro ) AND finan.parcela > 0 AND pagamento IS NULL AND vencimento <= '" & wDataBase & "') = 0"

        wsql.SqlCommand = var_where
        ' The base date text is passed to the report as wdataini. Compiling after the SQL change
        ' lets Show run the new command.
        wreport.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        wreport.Compile()
        wreport.Show()
    End Sub

#End Region

#End Region

End Class
