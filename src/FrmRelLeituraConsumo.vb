' Collects filters for a water-meter reading report, checks them, builds a MySQL SELECT from them
' and shows the result through a Stimulsoft report template. Each numeric text box has a KeyPress
' handler that drops any key for which ValidaTextBox.SoNumeros returns 0, and the month box is
' range-checked when it loses focus. The button handler checks the inputs again, appends one WHERE
' clause per filled filter, and picks a template by whether a month was given. It then replaces
' the template's database, variables, sort and DataBand1 query before compiling and showing the
' report.
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report
Public Class FrmRelLeituraConsumo
    ''' <summary>
    ''' SoNumeros receives the key's character code; a result of 0 marks the key as rejected, and
    ''' setting Handled stops it reaching the box. The other KeyPress handlers below repeat this for
    ''' their own boxes.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If (key = 0) Then e.Handled = True

    End Sub

    Private Sub TxtMes_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If (key = 0) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The Like pattern matches any string holding at least one character outside 0-9, so the
    ''' negation is True only for all-digit text: "12" gives True and "12a" gives False. An empty
    ''' string has no such character, so it also gives True, which lets blank optional filters pass.
    ''' </summary>
    Private Function SoDigitos(ByVal texto As String) As Boolean
        Return Not texto Like "*[!0-9]*"
    End Function

    ''' <summary>
    ''' Validates the filters, builds the query text and shows the report. Any failed check shows a
    ''' message and exits before a report is created.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If
        ' The comparison mode for consumption defaults to 0 (greater than). If more than one
        ' option were checked, the last matching If would win.
        Dim opt As Integer = 0
        If RaMaior.Checked = True Then opt = 0
        If RaMenor.Checked = True Then opt = 1
        If RaIgual.Checked = True Then opt = 2

        ' An empty consumption becomes "0" so the consumption clause below always has a number to
        ' compare with.
        If TxtConsumo.Text = "" Then
            TxtConsumo.Text = "0"
        End If

        ' Typing is filtered per key, but pasted text is not, so every box is checked here before
        ' its text is concatenated into the SQL. Blank boxes pass because SoDigitos accepts an
        ' empty string.
        If Not (SoDigitos(TxtExercicio.Text) AndAlso SoDigitos(TxtMes.Text) AndAlso SoDigitos(TxtConsumo.Text) AndAlso SoDigitos(TxtAnormalidade.Text) AndAlso _
                SoDigitos(TxtRazaoIni.Text) AndAlso SoDigitos(TxtRazaoFin.Text) AndAlso SoDigitos(TxtRotaIni.Text) AndAlso SoDigitos(TxtRotaFin.Text) AndAlso _
                SoDigitos(TxtSequenciaIni.Text) AndAlso SoDigitos(TxtSequenciaFin.Text)) Then
            MsgBox("Informe apenas números nos filtros!")
            Exit Sub
        End If

        ' Each range must be given with both ends or left fully blank; with one end missing, focus
        ' moves to the blank box. The Rota and Sequência blocks below follow the same rule.
        If TxtRazaoIni.Text <> "" Or TxtRazaoFin.Text <> "" Then
            If TxtRazaoIni.Text = "" Or TxtRazaoFin.Text = "" Then
                MsgBox("Razão Inicial e Final Obrigatório!")
                If TxtRazaoIni.Text = "" Then
                    TxtRazaoIni.Focus()
                Else
                    TxtRazaoFin.Focus()
                End If
                Exit Sub
            Else
                ' Both ends are known to be digits here, so Long.Parse fails only if the value
                ' exceeds Long's range, and nothing here catches that. Equal ends are accepted:
                ' Ini 5 and Fin 3 are rejected, while 5 and 5 pass.
                If Long.Parse(TxtRazaoIni.Text) > Long.Parse(TxtRazaoFin.Text) Then
                    MsgBox("Razão Inicial deve ser menor que a Razão Final!")
                    TxtRazaoIni.Focus()
                    Exit Sub
                End If
            End If
        End If

        If TxtRotaIni.Text <> "" Or TxtRotaFin.Text <> "" Then
            If TxtRotaIni.Text = "" Or TxtRotaFin.Text = "" Then
                MsgBox("Rota Inicial e Final Obrigatório!")
                If TxtRotaIni.Text = "" Then
                    TxtRotaIni.Focus()
                Else
                    TxtRotaFin.Focus()
                End If
                Exit Sub
            Else
                If Long.Parse(TxtRotaIni.Text) > Long.Parse(TxtRotaFin.Text) Then
                    MsgBox("Rota Inicial deve ser menor que a Rota Final!")
                    TxtRotaIni.Focus()
                    Exit Sub
                End If
            End If
        End If

        If TxtSequenciaIni.Text <> "" Or TxtSequenciaFin.Text <> "" Then
            If TxtSequenciaIni.Text = "" Or TxtSequenciaFin.Text = "" Then
                MsgBox("Sequência Inicial e Final Obrigatório!")
                If TxtSequenciaIni.Text = "" Then
                    TxtSequenciaIni.Focus()
                Else
                    TxtSequenciaFin.Focus()
                End If
                Exit Sub
            Else
                If Long.Parse(TxtSequenciaIni.Text) > Long.Parse(TxtSequenciaFin.Text) Then
                    MsgBox("Sequência Inicial deve ser menor que a Sequência Final!")
                    TxtSequenciaIni.Focus()
                    Exit Sub
                End If
            End If
        End If

        ' Every join is a LEFT JOIN, so a reading with no matching connection, street, taxpayer,
        ' anomaly, reader or category still appears, with nulls in those columns. The year is the
        ' only filter that is always applied.
        Dim sql As String = "SELECT tb_cadleitura_agua.exercicio, tb_cadleitura_agua.mes, tb_cadleitura_agua.cadastro, " & _
                            "tb_cadleitura_agua.dataleitura, tb_cadleitura_agua.leitura, tb_cadleitura_agua.consumo, tb_cadleitura_agua.codigo_anormalidade, " & _
                            "tb_anormalidade_agua.descricao AS descr_anormalidade, tb_cadleitura_agua.leitura_anterior, tb_cadleitura_agua.total_dias, " & _
                            "tb_cadleitura_agua.codigo_leiturista, tb_leiturista_agua.nome, tb_cadlig_agua.contribuinte, tb_contribuinte.nome AS nome_contri, tb_cadlig_agua.cod_logradouro, tb_logradouro.nome AS descr_logr, tb_cadlig_agua.situacao, " & _
                            "tb_cadlig_agua.numero_hidrometro, tb_cadlig_agua.razao, tb_cadlig_agua.rota, tb_cadlig_agua.sequencia_entrega,tb_cadlig_agua.categoria,tb_agua_categoria.descricao " & _
                            "FROM tb_cadleitura_agua LEFT JOIN tb_cadlig_agua ON tb_cadleitura_agua.cadastro = tb_cadlig_agua.cadastro " & _
                            "LEFT JOIN tb_logradouro ON tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo " & _
                            "LEFT JOIN tb_cidades ON tb_cadlig_agua.cidade = tb_cidades.CidadeID " & _
                            "LEFT JOIN tb_estados ON tb_cadlig_agua.uf = tb_estados.EstadoID " & _
                            "LEFT JOIN tb_contribuinte ON tb_cadlig_agua.contribuinte = tb_contribuinte.codigo " & _
                            "LEFT JOIN tb_anormalidade_agua ON tb_cadleitura_agua.codigo_anormalidade = tb_anormalidade_agua.codigo " & _
                            "LEFT JOIN tb_leiturista_agua ON tb_cadleitura_agua.codigo_leiturista = tb_leiturista_agua.codigo " & _
                            "LEFT JOIN tb_agua_Categoria on tb_cadlig_agua.categoria = tb_agua_categoria.codigo " & _
                            "WHERE tb_cadleitura_agua.exercicio = " & TxtExercicio.Text

        If TxtMes.Text <> "" Then
            sql = sql & " AND tb_cadleitura_agua.mes = " & TxtMes.Text
        End If

        If RaConsumoTodos.Checked = True Then
            sql = sql & " AND tb_cadleitura_agua.consumo >= " & TxtConsumo.Text
        Else
            If opt = 0 Then
                sql = sql & " AND tb_cadleitura_agua.consumo > " & TxtConsumo.Text
            ElseIf opt = 1 Then
                sql = sql & " AND tb_cadleitura_agua.consumo < " & TxtConsumo.Text
            Else
                sql = sql & " AND tb_cadleitura_agua.consumo = " & TxtConsumo.Text
            End If
        End If


        ' In "equal" mode, code 0 also matches a null anomaly code, so readings with no anomaly
        ' count as 0. In the other mode, "0" gives "> 0", which keeps only readings with a
        ' recorded anomaly.
        If TxtAnormalidade.Text <> "" Then
            If RaAnormaIgual.Checked = True Then
                If TxtAnormalidade.Text = "0" Then
                    sql = sql & " AND (tb_cadleitura_agua.codigo_anormalidade = " & TxtAnormalidade.Text & " or tb_cadleitura_agua.codigo_anormalidade is null)"
                Else
                    sql = sql & " AND tb_cadleitura_agua.codigo_anormalidade = " & TxtAnormalidade.Text
                End If

            Else
                If TxtAnormalidade.Text = "0" Then
                    sql = sql & " AND (tb_cadleitura_agua.codigo_anormalidade > " & TxtAnormalidade.Text & ")"
                Else
                    sql = sql & " AND tb_cadleitura_agua.codigo_anormalidade > " & TxtAnormalidade.Text
                End If

            End If
        End If


        ' The earlier checks ensure both ends are filled or both are blank, so a range clause is
        ' added only for a complete pair. Both ends are inclusive.
        If TxtRazaoIni.Text <> "" And TxtRazaoFin.Text <> "" Then
            sql = sql & " AND tb_cadlig_agua.razao >= " & TxtRazaoIni.Text & " and tb_cadlig_agua.razao <=  " & TxtRazaoFin.Text
        End If

        If TxtRotaIni.Text <> "" And TxtRotaFin.Text <> "" Then
            sql = sql & " AND tb_cadlig_agua.rota >= " & TxtRotaIni.Text & " and tb_cadlig_agua.rota <=  " & TxtRotaFin.Text
        End If

        If TxtSequenciaIni.Text <> "" And TxtSequenciaFin.Text <> "" Then
            sql = sql & " AND tb_cadlig_agua.sequencia_entrega >= " & TxtSequenciaIni.Text & " and tb_cadlig_agua.sequencia_entrega <= " & TxtSequenciaFin.Text
        End If


        Dim Report As New StiReport
        ' A filled month loads the detailed monthly template; no month loads the annual one. The
        ' category option uses the same template in both cases.
        If TxtMes.Text <> "" Then
            If RaDet.Checked = True Then
                Report.Load(wk_caminho_rel & "\rel_leitura_agua.mrt")
            End If
            If RaCategoria.Checked = True Then
                Report.Load(wk_caminho_rel & "\rel_leitura_agua_consumo_categoria.mrt")
            End If
        Else
            If RaDet.Checked = True Then
                Report.Load(wk_caminho_rel & "\rel_leitura_agua_consumoanual.mrt")
            End If
            If RaCategoria.Checked = True Then
                Report.Load(wk_caminho_rel & "\rel_leitura_agua_consumo_categoria.mrt")
            End If

        End If

        ' The template's own connections are removed and replaced by one named "fonte_dados" built
        ' from rel_caminho, so the query runs against that connection.
        Report.Dictionary.Databases.Clear()
        Report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
        Report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' DataBand1's data source is cast to an SQL source so its command text can be replaced
        ' with the query built above.
        Dim band2 As Stimulsoft.Report.Components.StiDataBand = Report.GetComponentByName("DataBand1")
        Dim sql1 As Stimulsoft.Report.Dictionary.StiSqlSource = band2.DataSource

        ' The sort array holds a direction followed by a column name. If none of the three sort
        ' options is checked, the band keeps the sort already in the template.
        Dim ordena(1) As String
        Report.Dictionary.Variables("exercicio").Value = TxtExercicio.Text
        Report.Dictionary.Variables("mes").Value = TxtMes.Text

        ' The same filter values are also set through the report's indexer under w-prefixed names;
        ' wtipo gets the comparison mode 0, 1 or 2.
        Report("wexercicio") = TxtExercicio.Text
        Report("wmes") = TxtMes.Text
        Report("wconsumo") = TxtConsumo.Text
        Report("wtipo") = opt

        If RaCadastro.Checked = True Then
            ordena(0) = "ASC"
            ordena(1) = "cadastro"
            band2.Sort = ordena
        ElseIf RaNome.Checked = True Then
            ordena(0) = "ASC"
            ordena(1) = "nome_contri"
            band2.Sort = ordena
        ElseIf RaSequencia.Checked = True Then
            ordena(0) = "ASC"
            ordena(1) = "sequencia_entrega"
            band2.Sort = ordena
        End If
        ' The command is set before Compile and Show, so the shown data comes from this query
        ' rather than the template's own.
        sql1.SqlCommand = sql

        Report.Compile()
        Report.Show()

    End Sub

    ''' <summary>
    ''' Comparing the text with numbers makes VB convert it to a number, so 0 or 13 clear the box
    ''' and show a message. Text that cannot be converted, such as an empty box, throws inside the
    ''' Try and is ignored silently, which leaves the box unchanged.
    ''' </summary>
    Private Sub TxtMes_LostFocus(sender As Object, e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            If TxtMes.Text < 1 OrElse TxtMes.Text > 12 OrElse TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch

        End Try
    End Sub

    Private Sub TxtConsumo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsumo.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If (key = 0) Then e.Handled = True
    End Sub

    Private Sub TxtAnormalidade_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnormalidade.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If (key = 0) Then e.Handled = True
    End Sub

    Private Sub TxtRazaoIni_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRazaoIni.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If (key = 0) Then e.Handled = True
    End Sub

    Private Sub TxtRazaoFin_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRazaoFin.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If (key = 0) Then e.Handled = True
    End Sub

    Private Sub TxtRotaIni_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRotaIni.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If (key = 0) Then e.Handled = True
    End Sub

    Private Sub TxtRotaFin_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRotaFin.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If (key = 0) Then e.Handled = True
    End Sub

    Private Sub TxtSequenciaIni_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSequenciaIni.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If (key = 0) Then e.Handled = True
    End Sub

    Private Sub TxtSequenciaFin_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSequenciaFin.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If (key = 0) Then e.Handled = True
    End Sub

    Private Sub TxtMes_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtMes.TextChanged

    End Sub
End Class
