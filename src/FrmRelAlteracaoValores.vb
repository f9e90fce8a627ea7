' Form that picks filters for the value-change report, then loads, filters and shows it. On load,
' the contributor combo is filled. The date pickers and the key handlers keep the two date text
' boxes in dd/mm/yyyy form. The print button validates those boxes and builds a SQL string from
' them and the combo. It then swaps that string into the report's data band before compiling and
' showing it. The connection, the report paths, the fiscal year and the user come from shared
' module-level values.
Imports System.Data.SqlClient

Public Class FrmRelAlteracaoValores


  ''' <summary>
  ''' Copying the picker's formatted text into the box makes the box the single source that
  ''' validation and the query read.
  ''' </summary>
  Private Sub dtDataInicial_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataInicial.ValueChanged
    txtDataInicial.Text = dtDataInicial.Text
  End Sub

  Private Sub dtDataFinal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataFinal.ValueChanged
    txtDataFinal.Text = dtDataFinal.Text
  End Sub
  Public Sub AlimentaContribuinte()
    Try
      ' Only contributors with no exclusion date are listed. Any exception is caught and
      ' discarded, so the form still opens.
      Dim da = New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
      Dim ds = New DataSet()
      da.Fill(ds)
      CmbContribuinte.DataSource = ds.Tables(0).DefaultView
      CmbContribuinte.DisplayMember = "nome"
      CmbContribuinte.ValueMember = "codigo"
    Catch ex As Exception

    End Try
  End Sub
  Private Sub FrmRelAlteracaoValores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    AlimentaContribuinte()
  End Sub

  Private Sub btnImpirmir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpirmir.Click

    ' The date filter is optional, but typing either date makes both required.
    If txtDataInicial.Text <> "" Or txtDataFinal.Text <> "" Then
      If txtDataInicial.Text = "" Then
        MsgBox("Data Inicial e Final obrigatória!")
        dtDataInicial.Focus()
        Exit Sub
      End If
      If txtDataFinal.Text = "" Then
        MsgBox("Data Inicial e Final obrigatória!")
        dtDataFinal.Focus()
        Exit Sub
      End If

      If IsDate(txtDataInicial.Text) = False Then
        MsgBox("Data Inicial inválida!")
        dtDataInicial.Focus()
        Exit Sub
      End If

      If IsDate(txtDataFinal.Text) = False Then
        MsgBox("Data Final inválida!")
        dtDataFinal.Focus()
        Exit Sub
      End If

      ' This compares the typed text, which is what the query uses.
      If CDate(txtDataInicial.Text) > CDate(txtDataFinal.Text) Then
        MsgBox("Data inicial não pode ser menor que a data final!")
        dtDataInicial.Focus()
        Exit Sub
      End If
    End If

    Dim report As New Stimulsoft.Report.StiReport
    ' The template path comes from wk_caminho_rel. Its database list is replaced so the report's
    ' "fonte_dados" source uses the rel_caminho connection.
    report.Load(wk_caminho_rel & "\rel_cadastro_financeiro_alteracao" & ".mrt")
    report.Dictionary.Databases.Clear()
    report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
    report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

    ' DataBand1's data source is cast to StiSqlSource, so its SqlCommand can be overwritten
    ' further down.
    Dim band As Stimulsoft.Report.Components.StiDataBand = report.GetComponentByName("DataBand1")
    Dim ssc As Stimulsoft.Report.Dictionary.StiSqlSource = band.DataSource

    Dim vSql As String = ""
    ' The "id IS NOT NULL" condition gives the WHERE clause a start, so each optional filter can
    ' simply append " AND ...". The tribute join also matches on the fiscal year in WkExercicio
    ' and on the system.
    vSql = "SELECT tb_alteracoes_valores.id, tb_alteracoes_valores.contribuinte AS codContribuinte, tb_contribuinte.nome AS contribuinte, tb_alteracoes_valores.sistema AS codSistema, tb_sistemas.descricao AS sistema, tb_alteracoes_valores.seqsistema, tb_alteracoes_valores.ano, tb_alteracoes_valores.mes, tb_alteracoes_valores.parcela, tb_alteracoes_valores.cddivida, tb_alteracoes_valores.cdsubdivida, tb_alteracoes_valores.tributo AS codTributo, tb_tributos.descricao AS tributo, tb_alteracoes_valores.valor_anterior, tb_alteracoes_valores.valor_atual, tb_alteracoes_valores.data_alteracao, tb_alteracoes_valores.usuario FROM tb_alteracoes_valores LEFT JOIN tb_contribuinte ON tb_alteracoes_valores.contribuinte = tb_contribuinte.codigo LEFT JOIN tb_sistemas ON tb_alteracoes_valores.sistema = tb_sistemas.codigo LEFT JOIN tb_tributos ON tb_alteracoes_valores.tributo = tb_tributos.tributo AND " & WkExercicio & " = tb_tributos.exercicio AND tb_alteracoes_valores.sistema = tb_tributos.sistema WHERE tb_alteracoes_valores.id IS NOT NULL"


    ' The selected key is concatenated directly when the combo text is non-empty.
    If CmbContribuinte.Text <> "" Then
      vSql += " AND tb_alteracoes_valores.contribuinte = " & CmbContribuinte.SelectedValue
    End If
    If txtDataInicial.Text <> "" And txtDataFinal.Text <> "" Then
      ' Characters 1-2, 4-5 and 7-10 are read as day, month and year. This assumes dd/mm/yyyy,
      ' which is then rearranged to mm-dd-yyyy.
      Dim c_dataI = Mid(txtDataInicial.Text, 1, 2)
      Dim c_mesI = Mid(txtDataInicial.Text, 4, 2)
      Dim c_anoI = Mid(txtDataInicial.Text, 7, 4)
      Dim c_dataIni As String = c_mesI & "-" & c_dataI & "-" & c_anoI

      Dim c_dataF = Mid(txtDataFinal.Text, 1, 2)
      Dim c_mesF = Mid(txtDataFinal.Text, 4, 2)
      Dim c_anoF = Mid(txtDataFinal.Text, 7, 4)
      Dim c_dataFin As String = c_mesF & "-" & c_dataF & "-" & c_anoF

      ' Both bounds are inclusive string comparisons against data_alteracao.
      vSql += " AND tb_alteracoes_valores.data_alteracao >= '" & Replace(c_dataIni, "'", "''") & "' and tb_alteracoes_valores.data_alteracao <= '" & Replace(c_dataFin, "'", "''") & "'"
    End If

    ssc.SqlCommand = vSql
    report.Compile()
    report.Show()

  End Sub

  Private Sub txtDataInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataInicial.KeyPress

    Dim Tecla As Short
    ' If SoNumeros returns 0, the key is suppressed.
    Tecla = Asc(e.KeyChar)
    Tecla = SoNumeros(Tecla)
    If Tecla = False Then
      e.Handled = True
    End If

    ' When the box holds 2 or 5 characters, a slash is appended before the typed digit lands. For
    ' example, after "dd" typing a digit gives "dd/" plus that digit. Backspace (8) and suppressed
    ' keys (0) add no slash.
    If (Len(txtDataInicial.Text) = 2 Or Len(txtDataInicial.Text) = 5) And (Tecla <> 8) And (Tecla <> 0) Then
      txtDataInicial.Text = txtDataInicial.Text & "/"
      ' Moving the caret to the end makes the pending character go after the new slash.
      txtDataInicial.SelectionStart = Len(txtDataInicial.Text) + 1
    End If
  End Sub

  ''' <summary>
  ''' Same masking as the initial-date box.
  ''' </summary>
  Private Sub txtDataFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataFinal.KeyPress
    Dim Tecla As Short
    Tecla = Asc(e.KeyChar)
    Tecla = SoNumeros(Tecla)
    If Tecla = False Then
      e.Handled = True
    End If

    If (Len(txtDataFinal.Text) = 2 Or Len(txtDataFinal.Text) = 5) And (Tecla <> 8) And (Tecla <> 0) Then
      txtDataFinal.Text = txtDataFinal.Text & "/"
      txtDataFinal.SelectionStart = Len(txtDataFinal.Text) + 1
    End If
  End Sub

  Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
    ' Delete clears the combo selection so the report can run without a contributor filter.
    If e.KeyCode = Keys.Delete Then
      CmbContribuinte.SelectedIndex = -1
    End If
  End Sub

  Private Sub txtDataInicial_TextChanged(sender As Object, e As EventArgs) Handles txtDataInicial.TextChanged

  End Sub

  Private Sub txtDataFinal_TextChanged(sender As Object, e As EventArgs) Handles txtDataFinal.TextChanged

  End Sub
End Class
