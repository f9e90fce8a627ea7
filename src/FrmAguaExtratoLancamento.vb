''' <summary>
''' Windows form that builds and shows the water billing statement report, filtered by a
''' contribuinte (cadastro) range, a start and end month/year, and optional situação, categoria and
''' zero-reading filters. Each end of the cadastro range is a text box kept in sync with its combo
''' box: typing a number selects the matching combo entry, and picking an entry writes its value
''' back into the text box. All lookups and combo filling go through the shared
''' objAguaExtratoLancamento helper. On the report button, the input checks run first, then the SQL
''' is assembled from the fields and placed into the report's DataBand1 source before the report is
''' compiled and shown.
''' </summary>
Public Class FrmAguaExtratoLancamento
    ''' <summary>
    ''' Data helper shared by every handler; it fills the combos on load and checks typed cadastro
    ''' numbers on lost focus.
    ''' </summary>
    Protected objAguaExtratoLancamento As New dbAguaExtratoLancamento
    Private Sub FrmAguaExtratoLancamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The three combos are filled before limpar is called, so limpar runs last on a form whose
        ' lists are already loaded.
        objAguaExtratoLancamento.AlimentaContribuinte()
        objAguaExtratoLancamento.AlimentaContribuinte1()
        objAguaExtratoLancamento.AlimentaCategoria()
        objAguaExtratoLancamento.limpar()
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged
        ' An emptied text box clears the combo selection, so the two controls never disagree on
        ' the start of the range.
        If TxtCadastro.Text = "" Then
            Me.CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro.LostFocus
        Dim wcontribuinte As String
        If TxtCadastro.Text <> "" Then
            ' CDbl is only reached with non-empty text, and the KeyPress handler only lets through
            ' keys that SoNumeros does not turn into 0. An empty string back from BuscaCadastro is
            ' treated as found and any other value as not found.
            wcontribuinte = objAguaExtratoLancamento.BuscaCadastro(CDbl(TxtCadastro.Text))
            If wcontribuinte = "" Then
                ' Setting SelectedValue raises CmbContribuinte_SelectedIndexChanged, which writes
                ' the selected value back into TxtCadastro.
                Me.CmbContribuinte.SelectedValue = CLng(Val(TxtCadastro.Text))
            Else
                MsgBox("Cadastro não Encontrado!")
                TxtCadastro.Text = ""
                ' Clearing the text also fires TextChanged, which resets the combo before focus
                ' returns for a new entry.
                TxtCadastro.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        ' SoNumeros returns 0 for a key it rejects; marking the event handled stops that character
        ' from reaching the text box.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Dim ex As Exception
        Try
            ' Copies the combo's key into the text box; any exception raised here is swallowed, so
            ' selection changes never interrupt the user.
            TxtCadastro.Text = Me.CmbContribuinte.SelectedValue
        Catch ex
        End Try
    End Sub

    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears both halves of the pair, which removes the lower seqsistema bound from
            ' the query.
            Me.CmbContribuinte.SelectedIndex = -1
            TxtCadastro.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte1.SelectedIndexChanged
        Dim ex As Exception
        Try
            ' Mirror of the start-of-range handler, for the upper bound of the cadastro range.
            TxtCadastro1.Text = Me.CmbContribuinte1.SelectedValue
        Catch ex
        End Try
    End Sub

    Private Sub CmbContribuinte1_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte1.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the upper bound, so the query then has no seqsistema <= condition.
            Me.CmbContribuinte1.SelectedIndex = -1
            TxtCadastro1.Text = ""
        End If
    End Sub

    Private Sub TxtCadastro1_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro1.TextChanged
        If TxtCadastro1.Text = "" Then
            Me.CmbContribuinte1.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastro1_LostFocus(sender As Object, e As EventArgs) Handles TxtCadastro1.LostFocus
        Dim wcontribuinte As String
        If TxtCadastro1.Text <> "" Then
            wcontribuinte = objAguaExtratoLancamento.BuscaCadastro(CDbl(TxtCadastro1.Text))
            If wcontribuinte = "" Then
                ' Same lookup as TxtCadastro_LostFocus; an empty return means found and selects
                ' the matching combo entry.
                Me.CmbContribuinte1.SelectedValue = CLng(Val(TxtCadastro1.Text))
            Else
                MsgBox("Cadastro não Encontrado!")
                TxtCadastro1.Text = ""
                TxtCadastro1.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCadastro1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_TextChanged(sender As Object, e As EventArgs) Handles TxtMes.TextChanged

    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAno_TextChanged(sender As Object, e As EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes1_TextChanged(sender As Object, e As EventArgs) Handles TxtMes1.TextChanged

    End Sub

    Private Sub TxtMes1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAno1_TextChanged(sender As Object, e As EventArgs) Handles TxtAno1.TextChanged

    End Sub

    Private Sub TxtAno1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAno1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtRequerimento_Click(sender As Object, e As EventArgs) Handles BtRequerimento.Click
        ' Both the start and the end month/year are required, because the period filter always
        ' compares against both bounds.
        If TxtMes.Text = "" Or TxtAno.Text = "" Then
            MsgBox("Mês/Ano Inicial Obrigatório!")
            TxtMes.Focus()
            Exit Sub
        End If
        If TxtMes1.Text = "" Or TxtAno1.Text = "" Then
            MsgBox("Mês/Ano Final Obrigatório!")
            TxtMes1.Focus()
            Exit Sub
        End If
        Dim relatorio As New Stimulsoft.Report.StiReport
        relatorio.Load(wk_caminho_rel & "\rel_agua_extrato_lancamento.mrt")
        relatorio.Dictionary.Databases.Clear()
        ' The template's own connections are replaced by a single one built from rel_caminho,
        ' under the name fonte_dados.
        relatorio.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        relatorio.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' wperiodoini receives the start month and wperiodofin the start year; wmes1 and wano1
        ' receive the end month and year.
        relatorio.Dictionary.Variables("wperiodoini").Value = TxtMes.Text
        relatorio.Dictionary.Variables("wperiodofin").Value = TxtAno.Text
        relatorio.Dictionary.Variables("wmes1").Value = TxtMes1.Text
        relatorio.Dictionary.Variables("wano1").Value = TxtAno1.Text
        relatorio.Dictionary.Variables("wsituacao").Value = CmbSituacao.Text
        ' The report variable gets the category's display text, while the SQL filter below uses
        ' its SelectedValue key.
        relatorio.Dictionary.Variables("wcategoria").Value = CmbCategoria.Text
        Dim databand1 As Stimulsoft.Report.Components.StiDataBand = DirectCast(relatorio.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
        Dim sqlSource As Stimulsoft.Report.Dictionary.StiSqlSource = DirectCast(databand1.DataSource, Stimulsoft.Report.Dictionary.StiSqlSource)
        Dim wexercicioini As Integer
        Dim wexercicio1 As Integer
        ' The year is joined to the month padded to two digits and then converted to an Integer,
        ' e.g. year "2023" and month "3" give "2023" & "03" = 202303.
        wexercicioini = TxtAno.Text & Convert.ToUInt64(TxtMes.Text).ToString("00")
        wexercicio1 = TxtAno1.Text & Convert.ToUInt64(TxtMes1.Text).ToString("00")
        Dim wqr As String = ""
        wqr = "SELECT dbo.tb_cadastro_financeiro.contribuinte, dbo.tb_cadastro_financeiro.sistema, dbo.tb_cadastro_financeiro.seqsistema, dbo.tb_cadastro_financeiro.ano, dbo.tb_cadastro_financeiro.mes, " & _
              "dbo.tb_cadastro_financeiro.parcela, dbo.tb_cadastro_financeiro.cddivida, dbo.tb_cadastro_financeiro.cdsubdivida, dbo.tb_cadastro_financeiro.valor, dbo.tb_cadastro_financeiro.vencimento, " & _
              "dbo.tb_cadastro_financeiro.valor_pago, dbo.tb_cadastro_financeiro.valor_desconto, dbo.tb_cadastro_financeiro.valor_juros, dbo.tb_cadastro_financeiro.valor_multa, " & _
              "dbo.tb_cadastro_financeiro.valor_correcao, dbo.tb_cadastro_financeiro.valor_outros, dbo.tb_cadastro_financeiro.pagamento, dbo.tb_contribuinte.nome, dbo.tb_contribuinte.cpf, " & _
              "dbo.tb_contribuinte.rg, dbo.tb_logradouro.nome AS endereco, dbo.tb_cadlig_agua.numero, dbo.tb_cadlig_agua.bairro, dbo.tb_cadlig_agua.numero_hidrometro, " & _
              "dbo.tb_cadleitura_agua.leitura, dbo.tb_cadleitura_agua.consumo " & _
              "FROM dbo.tb_cadastro_financeiro LEFT JOIN " & _
              "dbo.tb_contribuinte ON dbo.tb_cadastro_financeiro.contribuinte = dbo.tb_contribuinte.codigo LEFT JOIN " & _
              "dbo.tb_cadlig_agua ON dbo.tb_cadastro_financeiro.seqsistema = dbo.tb_cadlig_agua.cadastro LEFT JOIN " & _
              "dbo.tb_logradouro ON dbo.tb_cadlig_agua.cod_logradouro = dbo.tb_logradouro.codigo LEFT JOIN " & _
              "dbo.tb_cadleitura_agua ON dbo.tb_cadastro_financeiro.ano = dbo.tb_cadleitura_agua.exercicio AND dbo.tb_cadastro_financeiro.mes = dbo.tb_cadleitura_agua.mes and tb_cadastro_financeiro.seqsistema=tb_cadleitura_agua.cadastro " & _
              "WHERE tb_cadastro_financeiro.sistema = 1 AND tb_cadastro_financeiro.cddivida = 0 AND tb_cadastro_financeiro.cdsubdivida = 0"
        ' The row's ano and mes are built into the same yyyymm string, e.g. 2023 and 3 give
        ' '202303', and SQL Server converts that string to int to compare it with the bounds. Both
        ' bounds are inclusive.
        wqr &= " and ((convert(nvarchar(4), tb_cadastro_financeiro.ano) + RIGHT('00' + convert(nvarchar(2), tb_cadastro_financeiro.mes),2)>=" & wexercicioini.ToString(Globalization.CultureInfo.InvariantCulture) & ")" & _
          " and (convert(nvarchar(4), tb_cadastro_financeiro.ano) + RIGHT('00' + convert(nvarchar(2), tb_cadastro_financeiro.mes),2)<=" & wexercicio1.ToString(Globalization.CultureInfo.InvariantCulture) & "))"
        If TxtCadastro.Text <> "" Then
            ' Optional inclusive lower bound on seqsistema; with both fields empty, every cadastro
            ' is included.
            wqr = wqr + " AND tb_cadastro_financeiro.seqsistema >= " & CLng(TxtCadastro.Text)
        End If
        If TxtCadastro1.Text <> "" Then
            wqr = wqr + " AND tb_cadastro_financeiro.seqsistema <= " & CLng(TxtCadastro1.Text)
        End If
        If ChLeitura.Checked Then
            ' This condition is applied to a LEFT JOIN column, so rows with no matching reading
            ' (NULL leitura) are dropped along with those whose reading is not zero.
            wqr = wqr + " AND tb_cadleitura_agua.leitura = 0"
        End If
        If CmbSituacao.Text <> "" Then
            ' Situação is compared as a quoted text value; it is left out when the combo text is
            ' empty, e.g. after Delete.
            wqr = wqr + " AND tb_cadlig_agua.situacao = " & "'" & CmbSituacao.Text & "'"
        End If
        If CmbCategoria.Text <> "" Then
            ' The category is matched on the combo's SelectedValue key, not on its display text.
            wqr = wqr + " AND tb_cadlig_agua.categoria = " & CmbCategoria.SelectedValue
        End If
        ' The SQL stored in DataBand1's source is overwritten, so the filters must be built before
        ' Compile runs.
        sqlSource.SqlCommand = wqr
        relatorio.Compile()
        relatorio.Show()
    End Sub

    Private Sub CmbSituacao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbSituacao.SelectedIndexChanged

    End Sub

    Private Sub CmbSituacao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSituacao.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Clearing the selection leaves the situação text empty, so the report skips that
            ' filter.
            Me.CmbSituacao.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCategoria.SelectedIndexChanged

    End Sub

    Private Sub CmbCategoria_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCategoria.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Clearing the selection leaves the categoria text empty, so the report skips that
            ' filter.
            Me.CmbCategoria.SelectedIndex = -1
        End If
    End Sub
End Class
