' Windows form that builds and shows a report of miscellaneous revenue guides, filtered by date
' range, tax, contributor, property and deletion status. On load it fills the tax and contributor
' combos from the shared connection `conn` and leaves both unselected. The contributor code box
' and combo mirror each other: a typed code is checked against the database and selected in the
' combo, a combo choice writes its code back to the box, and Delete clears both. The report button
' turns the current filters into one SQL string and hands it to a Stimulsoft template as the data
' source of its main band.
Imports System.Data.SqlClient

Public Class frmRelReceitasDiversas


    ''' <summary>
    ''' Fills the tax combo with the taxes of the current year `WkExercicio` for system 6, ordered
    ''' by description. The display column joins code and description, so tax 12 described as "Taxa"
    ''' shows "12 - Taxa". Any exception is caught with no action, so the combo stays unbound.
    ''' </summary>
    Public Sub AlimentaTributo()
        Try
            Dim da As New SqlDataAdapter("SELECT  tributo,(cast(tributo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12   FROM tb_tributos where exercicio = " & WkExercicio & " and  sistema = 6 order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            CmbTributo.DataSource = ds.Tables(0).DefaultView
            CmbTributo.DisplayMember = "coluna12"
            CmbTributo.ValueMember = "tributo"
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim wexiste As Integer
        Dim sql As String
        Dim report As Stimulsoft.Report.StiReport

        ' Only the date parts are compared, so equal dates pass and the times on the pickers are
        ' ignored.
        If dtpDataInicial.Value.Date > dtpDataFinal.Value.Date Then
            MsgBox("Data Inicial deve ser menor que a Data Final", MsgBoxStyle.Information)
            Exit Sub
        End If

        wexiste = 0
        ' Each tax line of a guide gives one row. The LEFT JOINs add the first installment of the
        ' guide's system 6 financial record and the name of the user who deleted the guide, so
        ' guides without either still appear with nulls. The date bounds are inclusive and are
        ' sent as yyyy-MM-dd text.
        sql = "SELECT " + _
            "tb_receitas_diversas.numero_guia, " + _
            "tb_tributos.sistema, " + _
            "tb_sistemas.descricao AS SistemaDesc, " + _
            "tb_receitas_diversas_tributos.tributo, " + _
            "tb_receitas_diversas_tributos.valor, " + _
            "tb_tributos.descricao AS TributoDesc, " + _
            "tb_receitas_diversas.data_emissao, " + _
            "tb_receitas_diversas.contribuinte, " + _
            "tb_contribuinte.nome AS NomeContribuinte, " + _
            "tb_contribuinte.cpf AS CPFContribuinte, " + _
            "tb_contribuinte.rg AS RGContribuinte, " + _
            "tb_contribuinte.cnpj AS CNPJContribuinte, " + _
            "tb_receitas_diversas.valor_total, " + _
            "tb_receitas_diversas.descricao, " + _
            "tb_receitas_diversas.data_vencimento, " + _
            "tb_receitas_diversas.quantidade_parcela, " + _
            "tb_receitas_diversas.data_exclusao, " + _
            "tb_receitas_diversas.usuario_exclusao, " + _
            "tb_receitas_diversas.data, " + _
            "tb_receitas_diversas.usuario, " + _
            "tb_cadastro_financeiro.pagamento, " + _
            "tb_cadastro_financeiro.sistema," + _
            "tb_usuario.nome as usr_exclu," + _
            "tb_receitas_diversas.imovel " + _
            "FROM " + _
            "tb_receitas_diversas " + _
            "INNER JOIN tb_receitas_diversas_tributos ON tb_receitas_diversas.numero_guia = tb_receitas_diversas_tributos.numero_guia " + _
            "INNER JOIN tb_contribuinte ON tb_contribuinte.codigo = tb_receitas_diversas.contribuinte " + _
            "INNER JOIN tb_tributos ON tb_receitas_diversas_tributos.tributo = tb_tributos.tributo " + _
            "INNER JOIN tb_sistemas ON tb_tributos.sistema = tb_sistemas.codigo " + _
            "LEFT JOIN tb_cadastro_financeiro ON tb_receitas_diversas.contribuinte = tb_cadastro_financeiro.contribuinte AND tb_receitas_diversas.numero_guia = tb_cadastro_financeiro.seqsistema AND tb_cadastro_financeiro.parcela=1 AND tb_cadastro_financeiro.sistema = 6 " + _
       "" + _
            "left join tb_usuario on " + _
            "tb_receitas_diversas.usuario_exclusao=tb_usuario.id " + _
            "WHERE tb_tributos.sistema = 6 AND tb_tributos.exercicio = " & WkExercicio & " AND tb_receitas_diversas.data_emissao >= '" + Format(dtpDataInicial.Value, "yyyy-MM-dd") + "' AND tb_receitas_diversas.data_emissao <= '" + Format(dtpDataFinal.Value, "yyyy-MM-dd") + "' "
        ' If neither radio button is checked, no deletion filter is added and both deleted and
        ' active guides are kept.
        If RaNaoExcluidas.Checked = True Then
            sql = sql & " AND tb_receitas_diversas.data_exclusao IS NULL AND tb_receitas_diversas.usuario_exclusao IS NULL "
        End If
        If RaSExcluidas.Checked = True Then
            sql = sql & " AND not tb_receitas_diversas.data_exclusao IS NULL "
        End If
        ' The tax and contributor filters apply only when the combo text is not empty, and the
        ' selected value is appended directly as a number.
        If CmbTributo.Text <> "" Then
            sql = sql & " and tb_receitas_diversas_tributos.tributo= " & CmbTributo.SelectedValue
        End If
        If CmbContribuinte.Text <> "" Then
            sql = sql & " and tb_receitas_diversas.contribuinte= " & CmbContribuinte.SelectedValue
        End If
        ' The property code must parse as a Long. Otherwise a message is shown and the report is
        ' not built.
        If TxtImovel.Text <> "" Then
            Dim imovel As Long
            If Not Long.TryParse(TxtImovel.Text, imovel) Then
                MsgBox("Imóvel inválido!", MsgBoxStyle.Information)
                Exit Sub
            End If
            sql = sql & " and tb_receitas_diversas.imovel= " & imovel.ToString()
        End If
        If CmbTributo.Text <> "" Then
            wexiste = CmbTributo.SelectedValue
        End If

        ' The template is loaded from `wk_caminho_rel`. Its databases are replaced by a single
        ' "fonte_dados" connection built from `rel_caminho`, so the connection stored in the
        ' template is not used.
        report = New Stimulsoft.Report.StiReport
        report.Load(wk_caminho_rel & "\rel_receitas_diversas.mrt")

        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho))
        report.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' The SQL source of DataBand1 receives the query built above, with a 120-second command
        ' timeout.
        Dim datasource = CType(report.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim table = CType(datasource.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)
        table.CommandTimeout = 120
        table.SqlCommand = sql
        ' The date and tax captions are set after Compile, through the compiled report's indexer.
        report.Compile()
        report("InicialData") = dtpDataInicial.Text
        report("FinalData") = dtpDataFinal.Text
        If CmbTributo.Text <> "" Then
            report("wvar") = "tributo selecionado: " + CmbTributo.Text
        End If

        report.Show()
    End Sub

    ''' <summary>
    ''' A keystroke is discarded whenever `SoNumeros` returns 0 for its character code.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim iChar As Short
        iChar = Asc(e.KeyChar)
        iChar = ValidaTextBox.SoNumeros(iChar)
        If iChar = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' `BuscaContribuinte` returns "" when the code exists, so an empty result means found and the
    ''' combo is moved to that code. Any other result clears the box and returns focus to it.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim existe As String = CStr(BuscaContribuinte(CDbl(TxtContribuinte.Text)))
            If existe = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Emptying the code box also clears the combo selection.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Delete clears the combo and the code box, and clearing the box fires TextChanged, which
    ''' resets the combo's value as well.
    ''' </summary>
    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Any exception from copying the selected code into the box is caught with no action.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads only contributors with no deletion date, ordered by name, showing the name and using
    ''' the code as the value.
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
        End Try
    End Sub
    ''' <summary>
    ''' Counts the contributors with the given code on the shared connection. It opens the
    ''' connection if it is closed and closes it afterwards. A count of 0, for example for code 1500
    ''' with no row, returns "Erro". Any other count returns "".
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double)
        Dim xcmd As SqlCommand
        Dim wtotal As Integer

        xcmd = New SqlCommand("", conn)
        xcmd.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        xcmd.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        wtotal = CInt(xcmd.ExecuteScalar)
        conn.Close()
        If wtotal = 0 Then
            Return "Erro"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' The combos are filled first so that setting SelectedValue to -1 acts on bound data and
    ''' starts the form with nothing selected.
    ''' </summary>
    Private Sub frmRelReceitasDiversas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentaTributo()
        AlimentaContribuinte()
        CmbContribuinte.SelectedValue = -1
        CmbTributo.SelectedValue = -1
    End Sub

    ''' <summary>
    ''' Delete clears the tax selection.
    ''' </summary>
    Private Sub CmbTributo_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbTributo.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbTributo.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbTributo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTributo.SelectedIndexChanged

    End Sub

    Private Sub TxtImovel_TextChanged(sender As Object, e As EventArgs) Handles TxtImovel.TextChanged

    End Sub

    ''' <summary>
    ''' Applies the same digits-only rule as the contributor code box.
    ''' </summary>
    Private Sub TxtImovel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtImovel.KeyPress
        Dim iChar As Short
        iChar = Asc(e.KeyChar)
        iChar = ValidaTextBox.SoNumeros(iChar)
        If iChar = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Opens the search form modally and reads `codContribA` whatever the dialog result. An empty
    ''' or Nothing value keeps the current property text and refocuses it. Any other value replaces
    ''' the property text.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim resultado As String
        Dim frm As New FrmPesquisaIptu

        Dim ret As DialogResult = frm.ShowDialog()
        resultado = frm.codContribA

        If resultado = Nothing Or resultado = "" Then
            TxtImovel.Focus()
        Else
            TxtImovel.Text = resultado

        End If
    End Sub
End Class
