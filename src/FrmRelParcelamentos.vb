' Windows form that collects filters for an installment report (period, reference date,
' contributor, system, law, register and a minimum count of overdue installments) and shows the
' report with Stimulsoft. On load, the dbRelParcelamentos helper fills the lookup lists. Key
' handlers discard keys rejected by ValidaTextBox.SoNumeros and insert slashes into the date
' boxes. LostFocus handlers clear invalid dates, and the date pickers write their value into the
' matching text box. Button1 checks the required dates, builds the SQL from whichever filters are
' filled, passes the dates and labels to the report, and displays it.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Events
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient


Public Class FrmRelParcelamentos
    ''' <summary>
    ''' One helper instance, created with the form, is shared by Load (filling the lists) and
    ''' TxtContribuinte_LostFocus (the contributor lookup).
    ''' </summary>
    Protected objRelParcelamentos As New dbRelParcelamentos
    Private Sub FrmRelParcelamentos_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The three lists are filled before Limpar runs, which is the last step of loading.
        objRelParcelamentos.AlimentaContribuinte()
        objRelParcelamentos.AlimentaLei()
        objRelParcelamentos.AlimentaSistema()
        objRelParcelamentos.Limpar()


    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        ' An empty box is allowed to lose focus. Only non-empty text that IsDate rejects under the
        ' current culture is cleared, and focus is sent back to the box.
        If TxtDataIni.Text <> "" Then
            If IsDate(TxtDataIni.Text) = False Then
                MsgBox("Data Inválida!")
                TxtDataIni.Text = ""
                TxtDataIni.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short
        ' SoNumeros receives the typed character's code. A result of 0 sets e.Handled, so the
        ' character never reaches the box.
        KeyAscii = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
        ' Appends "/" when the text is 2 or 5 characters long and the key was accepted and is not
        ' backspace (8). The typed digit then lands after the slash, so typing 15032024 gives
        ' 15/03/2024.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text + "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub dtpDataIni_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpDataIni.ValueChanged
        ' ToShortDateString follows the current culture, so the text matches the format that
        ' IsDate and CDate parse later in Button1.
        TxtDataIni.Text = dtpDataIni.Value.ToShortDateString
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        If TxtDataFin.Text <> "" Then
            If IsDate(TxtDataFin.Text) = False Then
                MsgBox("Data Inválida!")
                TxtDataFin.Text = ""
                TxtDataFin.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Short
        KeyAscii = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text + "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub dtpDataFin_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpDataFin.ValueChanged
        TxtDataFin.Text = dtpDataFin.Value.ToShortDateString
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Copies the chosen contributor's value into the code box. Any exception from the
            ' assignment is swallowed, and the box keeps its previous text.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try


    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short
        KeyAscii = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            ' CDbl converts the typed code for the lookup. In this branch an empty result counts
            ' as a match and selects the same code in the combo. Any other result shows "not
            ' registered" and clears the box.
            Dim pesq As String = CStr(objRelParcelamentos.BuscaContribuinte(CDbl(TxtContribuinte.Text)))
            If pesq = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If

        If TxtContribuinte.Text = "" Then
            ' Once the code box is empty, the combo selection is cleared with -1, so the two
            ' controls stay in step.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCadastro.TextChanged

    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short
        KeyAscii = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        ' Handles the same sync while the user edits: deleting every character deselects the
        ' contributor combo.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbSistema.SelectedIndexChanged
    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbSistema.KeyUp
        ' Delete clears the system selection, which empties CmbSistema.Text, so Button1 leaves out
        ' the system filter.
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    Private Sub TxtReferencia_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtReferencia.TextChanged

    End Sub

    Private Sub TxtReferencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtReferencia.KeyPress
        Dim KeyAscii As Short
        KeyAscii = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
        ' Same slash mask as the period boxes, applied to the reference date.
        If (Len(TxtReferencia.Text) = 2 Or Len(TxtReferencia.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtReferencia.Text = TxtReferencia.Text + "/"
            TxtReferencia.SelectionStart = Len(TxtReferencia.Text) + 1
        End If

    End Sub

    Private Sub TxtDataFin_MarginChanged(sender As System.Object, e As System.EventArgs) Handles TxtDataFin.MarginChanged

    End Sub

    Private Sub TxtReferencia_LostFocus(sender As Object, e As EventArgs) Handles TxtReferencia.LostFocus
        If TxtReferencia.Text <> "" Then
            ' An invalid reference date is cleared here, so Button1 later stops on the
            ' required-field check instead of failing in CDate.
            If IsDate(TxtReferencia.Text) = False Then
                MsgBox("Data Inválida!")
                TxtReferencia.Text = ""
                TxtReferencia.Focus()
            End If
        End If
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        ' DateTimePicker1 feeds the reference-date box.
        TxtReferencia.Text = DateTimePicker1.Value.ToShortDateString
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' The period and the reference date are all used as SQL parameters, so the report is not
        ' built while any of them is empty.
        If TxtDataIni.Text = "" Or TxtDataFin.Text = "" Then
            MsgBox("Intervalo de Datas Obrigatório!")
            TxtDataIni.Focus()
            Exit Sub
        End If
        If TxtReferencia.Text = "" Then
            MsgBox("Data de Referência Obrigatória!")
            TxtReferencia.Focus()
            Exit Sub
        End If

        Dim ReportPath As String
        Dim strsql As String = ""
        Dim REL As StiReport
        REL = New StiReport()

        ReportPath = CadSis.wk_caminho_rel
        ' Loads the template from the configured folder and replaces its database list with a
        ' single SQL connection named fonte_dados, built from CadSis.rel_caminho.
        REL.Load(ReportPath & "\rel_consulta_parcelamento.mrt")
        REL.Dictionary.Databases.Clear()
        REL.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))

        REL.Dictionary.Variables("usuario").Value = (CadSis.WkCodUsuario & "-" & CadSis.WkUsuario) 'passa o nome do usuario que vai ficar no relatorio

        Dim dtb_1 As StiDataBand
        ' The SQL source behind DataBand1 is kept, so its SqlCommand can be replaced once the
        ' query text is complete.
        dtb_1 = CType(REL.GetComponentByName("DataBand1"), StiDataBand)
        Dim itm1S As StiSqlSource = CType(dtb_1.DataSource, StiSqlSource)


        '09/05/2019  alterado campo sistema do tb_cadastro_financeiro para sistema=0 caso o parcelamento tenha sido feito no cadastro de dividas (codigo 99), para buscar no tb_parcelamento todos
        '       que foram feitos pelo cadastro de dividas.
        strsql = "SELECT * FROM (SELECT dbo.tb_parcelamento.id, dbo.tb_parcelamento.data, dbo.tb_parcelamento.hora," + _
                "dbo.tb_parcelamento.data_parcelamento,dbo.tb_parcelamento.vencimento," + _
                vbTab + "dbo.tb_parcelamento.qtd_parcela,(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=dbo.tb_parcelamento.cadastro and finan.cddivida=dbo.tb_parcelamento.cddivida_parc and finan.cdsubdivida=dbo.tb_parcelamento.cdsubdivida_parc and not finan.pagamento is null) as Qtd_Paga," + _
                "(select count(*) from tb_cadastro_financeiro as finan where (finan.sistema=tb_parcelamento.sistema OR (tb_parcelamento.cddivida_parc = 99 AND finan.sistema=0)) and finan.seqsistema=dbo.tb_parcelamento.cadastro and finan.cddivida=dbo.tb_parcelamento.cddivida_parc and finan.cdsubdivida=dbo.tb_parcelamento.cdsubdivida_parc and finan.pagamento is null and finan.vencimento <= @referencia) as Qtd_Atrasada," + _
                vbTab + "dbo.tb_parcelamento.contribuinte," + vbTab + "dbo.tb_contribuinte.nome," + vbTab + "dbo.tb_contribuinte.cpf," + vbTab + "dbo.tb_contribuinte.rg," + vbTab + "dbo.tb_contribuinte.cnpj," + _
                vbTab + "dbo.tb_parcelamento.sistema," + vbTab + "dbo.tb_sistemas.descricao," + vbTab + "dbo.tb_parcelamento.cadastro," + vbTab + "dbo.tb_parcelamento.valor," + _
                vbTab + "dbo.tb_parcelamento.correcao," + vbTab + "dbo.tb_parcelamento.multa," + vbTab + "dbo.tb_parcelamento.juros,dbo.tb_parcelamento.desconto," + _
                "dbo.tb_parcelamento.valor_desconto," + vbTab + "dbo.tb_parcelamento.valor_corrigido," + vbTab + "dbo.tb_parcelamento.cddivida_parc," + _
                vbTab + "dbo.tb_parcelamento.cdsubdivida_parc," + vbTab + "dbo.tb_parcelamento.usuario," + vbTab + "dbo.tb_parcelamento.data_exclusao," + _
                vbTab + "dbo.tb_parcelamento.usuario_exclusao," + vbTab + "dbo.tb_parcelamento_det.parcela," + vbTab + "dbo.tb_parcelamento_det.cddivida," + _
                vbTab + "dbo.tb_parcelamento_det.cdsubdivida," + vbTab + "dbo.tb_parcelamento_det.vencimento AS vencimentodet," + _
                vbTab + "dbo.tb_parcelamento_det.valor AS valordet," + vbTab + "dbo.tb_parcelamento_det.correcao AS correcaodet," + _
                vbTab + "dbo.tb_parcelamento_det.multa AS multadet," + vbTab + "dbo.tb_parcelamento_det.juros AS jurosdet," + _
                vbTab + "dbo.tb_parcelamento_det.valor_corrigido AS valor_corrigidodet," + vbTab + "dbo.tb_parcelamento_det.mes," + vbTab + "dbo.tb_parcelamento_det.ano," + _
                "dbo.tb_parcelamento_det.id as iddet,dbo.tb_cadastro_financeiro.ano_certidao, dbo.tb_cadastro_financeiro.numero_certidao" + _
                vbTab + "FROM dbo.tb_parcelamento INNER JOIN dbo." + _
                "tb_parcelamento_det ON dbo.tb_parcelamento.id = dbo.tb_parcelamento_det.id INNER JOIN dbo.tb_contribuinte ON dbo." + _
                "tb_parcelamento.contribuinte = dbo.tb_contribuinte.codigo INNER JOIN dbo.tb_sistemas ON dbo.tb_parcelamento.sistema = dbo." + _
                "tb_sistemas.codigo INNER JOIN dbo.tb_cadastro_financeiro ON dbo.tb_cadastro_financeiro.sistema = dbo." + _
                "tb_parcelamento.sistema AND dbo.tb_cadastro_financeiro.seqsistema = dbo.tb_parcelamento.cadastro AND dbo." + _
                "tb_cadastro_financeiro.ano = dbo.tb_parcelamento_det.ano AND dbo.tb_cadastro_financeiro.mes = dbo.tb_parcelamento_det.mes AND dbo." + _
                "tb_cadastro_financeiro.parcela = dbo.tb_parcelamento_det.parcela AND dbo.tb_cadastro_financeiro.cddivida = dbo." + _
                "tb_parcelamento_det.cddivida AND dbo.tb_cadastro_financeiro.cdsubdivida = dbo." + _
                "tb_parcelamento_det.cdsubdivida " + _
            "WHERE dbo.tb_parcelamento.data_parcelamento BETWEEN @dataini and @datafin "

        ' The query text so far wraps the joined installment, detail, contributor, system and
        ' financial rows in a derived table named tb1. Qtd_Paga and Qtd_Atrasada count financial
        ' entries for the same system, register, debt and subdebt that are paid, or unpaid and due
        ' on or before @referencia. With debt code 99, entries under system 0 are counted as well.
        ' Each optional filter is appended inside that derived table.
        If CmbSistema.Text <> "" Then
            strsql = strsql & " and tb_parcelamento.sistema = " & CmbSistema.SelectedValue
        End If

        '26/09/2023 - incluida opçao para filtrar pela lei
        If CmbLei.Text <> "" Then
            ' Single quotes in the law text are doubled, so a value containing ' stays inside the
            ' SQL literal.
            strsql = strsql & " and tb_parcelamento.lei = '" & CmbLei.Text.Replace("'", "''") & "'"
        End If

        If TxtCadastro.Text <> "" Then
            ' Val keeps only the leading number, so "12a" filters on register 12.
            strsql = strsql & " and tb_parcelamento.cadastro = " & Val(TxtCadastro.Text)
        End If

        ' Installments that have an exclusion date are always left out.
        strsql = strsql & " and tb_parcelamento.data_exclusao is null "

        If TxtContribuinte.Text <> "" Then
            strsql = strsql & " and tb_parcelamento.contribuinte = " & Val(TxtContribuinte.Text)
        End If
        If TxtParcela.Text <> "" Then
            ' The closing parenthesis ends tb1, which lets the outer WHERE use the Qtd_Atrasada
            ' alias. For example, 3 keeps only installments with three or more overdue entries.
            ' The count is the same on every detail row of an installment, so all of its rows are
            ' kept or dropped together.
            strsql = strsql & ") AS tb1 where qtd_atrasada >= " & Val(TxtParcela.Text) & " order by data_parcelamento"
        Else
            strsql = strsql & ") AS tb1 order by data_parcelamento"
        End If

        Dim dtb As StiDataBand
        dtb = CType(REL.GetComponentByName("DataBand1"), StiDataBand)
        ' DataBand1 is the same band read earlier into dtb_1. Its own filter is switched off, so
        ' rows are limited only by the SQL conditions.
        dtb.FilterOn = False
        dtb.Enabled = False

        ' The names match the @dataini, @datafin and @referencia placeholders in the SQL and
        ' receive typed Date values. The w* variables below receive the same dates as the text
        ' that was typed.
        REL("dataini") = CDate(TxtDataIni.Text)
        REL("datafin") = CDate(TxtDataFin.Text)
        REL("referencia") = CDate(TxtReferencia.Text)

        REL.Dictionary.Variables("wreferencia").Value = TxtReferencia.Text
        REL.Dictionary.Variables("wdataini").Value = TxtDataIni.Text
        REL.Dictionary.Variables("wdatafin").Value = TxtDataFin.Text

        ' The command is assigned only after every filter and the closing clause are in place. The
        ' report is then compiled and shown.
        itm1S.SqlCommand = strsql

        REL.Compile()
        REL.Show()
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short
        KeyAscii = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        ' The minimum overdue count takes digits only, with no slash mask.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub CmbLei_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbLei.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears the law selection, which empties CmbLei.Text, so Button1 leaves out
            ' the law filter.
            CmbLei.SelectedIndex = -1
        End If
    End Sub
End Class
