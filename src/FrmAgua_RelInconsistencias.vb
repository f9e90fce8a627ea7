' Builds a report of water connections whose recorded consumption does not fit their recent
' history. The check runs either for one reading bulletin or for every reading of one year and
' month. For each connection it compares the month's consumption with the average of up to three
' earlier readings, taken from BuscaMediaConsumo. Connections outside the allowed variation, and
' bulletin entries with no reading row, are written to tb_tmp_posicao under the current user's
' code. btnGerar_Click picks the mode, LimparTempPosicao clears the user's old rows first, and a
' Stimulsoft report then reads those rows back. The table's generic columns are reused: seqsistema
' holds the cadastro, cddivida the reading, cdsubdivida the average, diferenca the consumption and
' sistema the kind of row.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Components
Imports System.Data.SqlClient

Public Class FrmAgua_RelInconsistencias
    ''' <summary>
    ''' Checks every detail row of one reading bulletin. variacao is how far, in consumption units,
    ''' the earlier average may sit from the month's consumption before the entry is reported.
    ''' </summary>
    Sub VerificaRegistro(ByVal id_boletim As Integer, variacao As Integer)
        ' Clearing first means the report shows only this run's rows, because both report queries
        ' filter tb_tmp_posicao by the same user code.
        LimparTempPosicao()
        Dim wano As Integer = 0
        Dim wan0 As Integer = 0
        Dim wmes As Integer = 0
        Dim wcadastro As Integer = 0
        Dim wcontribuinte As Integer = 0
        Dim wleitura As Integer = 0
        Dim wmedia_consumo As Integer = 0
        Dim wrecalculo As Integer = 0
        Dim wconsumo_prox As Integer = 0
        Dim wconsumo_ant As Integer = 0
        Dim DataSet As New DataSet
        ' The LEFT JOIN to tb_cadleitura_agua supplies each cadastro's consumption for the
        ' bulletin's year and month, and the WHERE on the detail table keeps only this bulletin's
        ' rows. A cadastro with no reading still comes back, with a null consumo.
        Dim Adapter As New SqlClient.SqlDataAdapter("SELECT tb_boletim_leitura_det.id_boletim_leitura, tb_boletim_leitura.exercicio, tb_boletim_leitura.mes, " & _
            "tb_boletim_leitura_det.cadastro, tb_cadlig_agua.contribuinte, tb_boletim_leitura.codigo_leiturista, tb_boletim_leitura.ordem, tb_boletim_leitura.data_geracao, " & _
            "tb_boletim_leitura.usuario, tb_cadleitura_agua.consumo FROM tb_boletim_leitura LEFT JOIN tb_boletim_leitura_det ON tb_boletim_leitura.id = tb_boletim_leitura_det.id_boletim_leitura " & _
            "LEFT JOIN tb_cadlig_agua ON tb_boletim_leitura_det.cadastro = tb_cadlig_agua.cadastro " & _
            "LEFT JOIN tb_cadleitura_agua ON tb_boletim_leitura.exercicio = tb_cadleitura_agua.exercicio AND tb_boletim_leitura.mes = tb_cadleitura_agua.mes AND tb_boletim_leitura_det.cadastro = tb_cadleitura_agua.cadastro WHERE tb_boletim_leitura_det.id_boletim_leitura = @id_boletim", conn)
        Adapter.SelectCommand.Parameters.Add("@id_boletim", SqlDbType.BigInt).Value = id_boletim
        Adapter.Fill(DataSet)
        For Each DataRow As DataRow In DataSet.Tables(0).Rows
            ' Each field goes through ToString before the Integer assignment. A contributor left
            ' null by the LEFT JOIN is taken as 0, so the account is still checked.
            wan0 = DataRow.Item("exercicio").ToString
            wmes = DataRow.Item("mes").ToString
            wcadastro = DataRow.Item("cadastro").ToString
            wcontribuinte = If(IsDBNull(DataRow.Item("contribuinte")), 0, CInt(DataRow.Item("contribuinte")))

            ' One command per detail row; its text and parameters are set only in the branch that
            ' writes a row.
            Dim oCmd As New SqlCommand("", conn)
            Dim dss As New DataSet
            ' Looks up this cadastro's reading row for the bulletin's year and month, and whether
            ' one exists decides which branch runs below.
            Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_cadleitura_agua where exercicio = @exercicio and mes = @mes and cadastro = @cadastro", conn)
            adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = wan0
            adp.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
            adp.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
            adp.Fill(dss)

            ' No reading row: the entry is always written, without the tolerance test, with
            ' sistema set to the bulletin id, cddivida and diferenca set to 0 and the earlier
            ' average in cdsubdivida.
            If dss.Tables(0).Rows.Count = 0 Then
                wleitura = 0
                wrecalculo = BuscaMediaConsumo(wcadastro, wan0, wmes)
                oCmd.Parameters.Clear()

                oCmd.CommandText = "Insert into tb_tmp_posicao (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, usuario, diferenca)" & _
                " values (@contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @usuario, @diferenca)"
                oCmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = wcontribuinte
                oCmd.Parameters.Add("@sistema", SqlDbType.Int).Value = id_boletim
                oCmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                oCmd.Parameters.Add("@ano", SqlDbType.Int).Value = wan0
                oCmd.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                oCmd.Parameters.Add("@parcela", SqlDbType.Int).Value = 1
                oCmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = 0
                oCmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wrecalculo
                oCmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                oCmd.Parameters.Add("@diferenca", SqlDbType.Decimal).Value = 0


                ' Fill opens and closes conn itself when it finds it closed, but ExecuteNonQuery
                ' needs it open, so each insert opens it here and closes it right after.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                oCmd.ExecuteNonQuery()
                conn.Close()

            Else
                ' Only the leitura column of dr is used; the consumption is read from the bulletin
                ' query's joined row, not from dr.
                Dim dr As DataRow
                dr = dss.Tables(0).Rows(0)
                wleitura = DataRow.Item("consumo").ToString
                ' The average covers readings strictly before wan0 and wmes, so the month being
                ' tested is not part of it.
                wrecalculo = BuscaMediaConsumo(wcadastro, wan0, wmes)
                wconsumo_prox = wleitura + variacao
                wconsumo_ant = wleitura - variacao

                ' Both bounds are exclusive. With consumption 20 and variation 5, averages below
                ' 15 or above 25 are flagged and 15 to 25 pass. With variation 0 only an average
                ' different from the consumption is flagged.
                If wrecalculo < wconsumo_ant Or wrecalculo > wconsumo_prox Then
                    oCmd.Parameters.Clear()

                    oCmd.CommandText = "Insert into tb_tmp_posicao (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, usuario, diferenca)" & _
                    " values (@contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @usuario, @diferenca)"
                    oCmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = wcontribuinte
                    ' Flagged rows carry sistema 1, while entries without a reading carry the
                    ' bulletin id. The two kinds can only be told apart when the bulletin id is
                    ' not itself 1.
                    oCmd.Parameters.Add("@sistema", SqlDbType.Int).Value = 1
                    oCmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                    oCmd.Parameters.Add("@ano", SqlDbType.Int).Value = wan0
                    oCmd.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                    oCmd.Parameters.Add("@parcela", SqlDbType.Int).Value = 1
                    ' The reading goes into cddivida and the consumption into diferenca; the
                    ' report reads diferenca back under the name consumo.
                    oCmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = dr.Item("leitura").ToString
                    oCmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wrecalculo
                    oCmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                    oCmd.Parameters.Add("@diferenca", SqlDbType.Decimal).Value = wleitura

                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If

                    oCmd.ExecuteNonQuery()
                    conn.Close()
                End If

            End If

            ' Lets the form repaint during the loop. The caller disables btnGerar for the whole
            ' run, so a second click cannot start another loop meanwhile.
            My.Application.DoEvents()
        Next

        ' The template comes from wk_caminho_rel. Its connections are replaced by a single one
        ' named fonte_dados, built from rel_caminho, so the band's query runs there.
        Dim report As StiReport = New StiReport()
        report.Load(wk_caminho_rel + "\rel_agua_inconsistencias.mrt")

        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' Only the command text of the band's existing SQL source is replaced; the template's own
        ' query is not used.
        Dim band As StiDataBand = report.GetComponentByName("DataBand1")
        Dim source1 As StiSqlSource = band.DataSource
        Dim strSql1 As String = ""
        ' The WHERE on tb_boletim_leitura_det keeps only temp rows whose cadastro belongs to this
        ' bulletin and adds the meter and previous reading from that detail row. The bulletin id
        ' and user code are Integers written into the text as digits.
        strSql1 = "SELECT tb_tmp_posicao.seqsistema AS cadastro, tb_tmp_posicao.ano, tb_tmp_posicao.mes, CAST ( tb_tmp_posicao.contribuinte AS VARCHAR (100)) + ' - ' + " & _
        "CAST ( tb_contribuinte.nome AS VARCHAR (100)) AS contribuinte, tb_tmp_posicao.diferenca AS consumo, tb_tmp_posicao.cdsubdivida, tb_logradouro.nome AS nome_logr, " & _
        "tb_cadlig_agua.numero, tb_boletim_leitura_det.hidrometro, tb_boletim_leitura_det.leitura_anterior, tb_tmp_posicao.cddivida, tb_tmp_posicao.sistema " & _
        "FROM tb_tmp_posicao LEFT JOIN tb_contribuinte ON tb_tmp_posicao.contribuinte = tb_contribuinte.codigo " & _
        "LEFT JOIN tb_cadlig_agua ON tb_tmp_posicao.seqsistema = tb_cadlig_agua.cadastro LEFT JOIN tb_logradouro ON tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo " & _
        "LEFT JOIN tb_boletim_leitura_det ON tb_tmp_posicao.seqsistema = tb_boletim_leitura_det.cadastro where tb_boletim_leitura_det.id_boletim_leitura=" & id_boletim & " and tb_tmp_posicao.usuario=" & WkCodUsuario &
        " ORDER BY tb_tmp_posicao.seqsistema"
        source1.SqlCommand = strSql1
        ' The report is compiled and shown only after every row of the loop has been written.
        report.Compile()
        report.Show()
    End Sub

    ''' <summary>
    ''' Same check as VerificaRegistro, but over all readings of one year and month instead of one
    ''' bulletin. wmes is the requested month, while wmes2 holds each row's own month.
    ''' </summary>
    Sub VerificaRegistroAnoMes(ByVal ano As Integer, wmes As Integer, variacao As Integer)
        LimparTempPosicao()
        Dim wano As Integer = 0
        Dim wan0 As Integer = 0
        Dim wmes2 As Integer = 0
        Dim wcadastro As Integer = 0
        Dim wcontribuinte As Integer = 0
        Dim wleitura As Integer = 0
        Dim wmedia_consumo As Integer = 0
        Dim wrecalculo As Integer = 0
        Dim wconsumo_prox As Integer = 0
        Dim wconsumo_ant As Integer = 0
        Dim DataSet As New DataSet
        ' Starts from the readings table itself, so each row is already a reading for the month.
        ' The LEFT JOIN only adds the contributor, which is null when the cadastro has no
        ' connection row.
        Dim Adapter As New SqlClient.SqlDataAdapter("SELECT tb_cadlig_agua.contribuinte, tb_cadleitura_agua.* FROM tb_cadleitura_agua " &
        "LEFT JOIN tb_cadlig_agua on tb_cadleitura_agua.cadastro = tb_cadlig_agua.cadastro " &
        "WHERE tb_cadleitura_agua.exercicio = @exercicio and tb_cadleitura_agua.mes = @mes", conn)
        Adapter.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = ano
        Adapter.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
        Adapter.Fill(DataSet)
        For Each DataRow As DataRow In DataSet.Tables(0).Rows
            wan0 = DataRow.Item("exercicio").ToString
            wmes2 = DataRow.Item("mes").ToString
            wcadastro = DataRow.Item("cadastro").ToString
            wcontribuinte = If(IsDBNull(DataRow.Item("contribuinte")), 0, CInt(DataRow.Item("contribuinte")))

            Dim oCmd As New SqlCommand("", conn)
            Dim dss As New DataSet
            Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_cadleitura_agua where exercicio = @exercicio and mes = @mes and cadastro = @cadastro", conn)
            adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = wan0
            adp.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = wmes2
            adp.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wcadastro
            adp.Fill(dss)

            If dss.Tables(0).Rows.Count = 0 Then
                wleitura = 0
                wrecalculo = BuscaMediaConsumo(wcadastro, wan0, wmes2)
                oCmd.Parameters.Clear()

                oCmd.CommandText = "Insert into tb_tmp_posicao (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, usuario, diferenca)" & _
                " values (@contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @usuario, @diferenca)"
                oCmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = wcontribuinte
                ' Here sistema is the text of TxtAno followed by the text of TxtMes, converted to
                ' an integer, rather than a bulletin id.
                oCmd.Parameters.Add("@sistema", SqlDbType.Int).Value = TxtAno.Text & TxtMes.Text
                oCmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                oCmd.Parameters.Add("@ano", SqlDbType.Int).Value = wan0
                oCmd.Parameters.Add("@mes", SqlDbType.Int).Value = wmes2
                oCmd.Parameters.Add("@parcela", SqlDbType.Int).Value = 1
                oCmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = 0
                oCmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wrecalculo
                oCmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                oCmd.Parameters.Add("@diferenca", SqlDbType.Decimal).Value = 0


                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                oCmd.ExecuteNonQuery()
                conn.Close()

            Else
                Dim dr As DataRow
                dr = dss.Tables(0).Rows(0)
                ' The consumption comes from the outer row, which is itself the reading row for
                ' this year, month and cadastro.
                wleitura = DataRow.Item("consumo").ToString
                wrecalculo = BuscaMediaConsumo(wcadastro, wan0, wmes2)
                wconsumo_prox = wleitura + variacao
                wconsumo_ant = wleitura - variacao

                ' Same exclusive band as in VerificaRegistro: an average below consumption minus
                ' variacao, or above consumption plus variacao, is flagged.
                If wrecalculo < wconsumo_ant Or wrecalculo > wconsumo_prox Then
                    oCmd.Parameters.Clear()

                    oCmd.CommandText = "Insert into tb_tmp_posicao (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, usuario, diferenca)" & _
                    " values (@contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @usuario, @diferenca)"
                    oCmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = wcontribuinte
                    oCmd.Parameters.Add("@sistema", SqlDbType.Int).Value = 1
                    oCmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                    oCmd.Parameters.Add("@ano", SqlDbType.Int).Value = wan0
                    oCmd.Parameters.Add("@mes", SqlDbType.Int).Value = wmes2
                    oCmd.Parameters.Add("@parcela", SqlDbType.Int).Value = 1
                    oCmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = dr.Item("leitura").ToString
                    oCmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wrecalculo
                    oCmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                    oCmd.Parameters.Add("@diferenca", SqlDbType.Decimal).Value = wleitura


                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If

                    oCmd.ExecuteNonQuery()
                    conn.Close()
                End If

            End If

            My.Application.DoEvents()
        Next

        Dim report As StiReport = New StiReport()
        report.Load(wk_caminho_rel + "\rel_agua_inconsistencias.mrt")

        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        Dim band As StiDataBand = report.GetComponentByName("DataBand1")
        Dim source1 As StiSqlSource = band.DataSource
        Dim strSql1 As String = ""
        ' There is no bulletin join here. Rows are matched by the requested year and month plus
        ' the user code, so the meter and previous-reading columns of the bulletin version are not
        ' selected.
        strSql1 = "SELECT tb_tmp_posicao.seqsistema AS cadastro, tb_tmp_posicao.ano, tb_tmp_posicao.mes, CAST ( tb_tmp_posicao.contribuinte AS VARCHAR (100)) + ' - ' + " &
            "CAST ( tb_contribuinte.nome AS VARCHAR (100)) AS contribuinte, tb_tmp_posicao.diferenca AS consumo, tb_tmp_posicao.cdsubdivida, tb_logradouro.nome AS nome_logr, " &
            "tb_cadlig_agua.numero, tb_tmp_posicao.cddivida, tb_tmp_posicao.sistema " &
            "FROM tb_tmp_posicao LEFT JOIN tb_contribuinte ON tb_tmp_posicao.contribuinte = tb_contribuinte.codigo " &
            "LEFT JOIN tb_cadlig_agua ON tb_tmp_posicao.seqsistema = tb_cadlig_agua.cadastro LEFT JOIN tb_logradouro ON tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo " &
            "where tb_tmp_posicao.ano=" & ano & " and tb_tmp_posicao.mes = " & wmes & " and tb_tmp_posicao.usuario=" & WkCodUsuario &
            " ORDER BY tb_tmp_posicao.seqsistema"
        source1.SqlCommand = strSql1
        report.Compile()
        report.Show()
    End Sub


    ''' <summary>
    ''' A filled bulletin id takes priority, and year and month are then ignored. Text box values
    ''' reach the Integer parameters by implicit conversion.
    ''' </summary>
    Private Sub btnGerar_Click(sender As Object, e As EventArgs) Handles btnGerar.Click
        If txtIDBoletim.Text <> "" Then
            If TxtVariacao.Text = "" Then
                MsgBox("Variação Obrigatória!")
                TxtVariacao.Focus()
            Else
                PictureCarregando.Visible = True
                PictureCarregando.Refresh()

                btnGerar.Enabled = False
                ' Only re-enabling the button is in Finally. If the check throws, the exception
                ' leaves the handler and the lines that hide the loading picture are skipped.
                Try
                    VerificaRegistro(txtIDBoletim.Text, TxtVariacao.Text)
                Finally
                    btnGerar.Enabled = True
                End Try

                PictureCarregando.Visible = False
                PictureCarregando.Refresh()

            End If
        Else
            ' Or evaluates both sides, so either empty field blocks the year and month run.
            If TxtAno.Text = "" Or TxtMes.Text = "" Then
                MsgBox("Ano e Mês de Referência Obrigatório!")
            ElseIf TxtVariacao.Text = "" Then
                MsgBox("Variação Obrigatória!")
                TxtVariacao.Focus()
            Else

                PictureCarregando.Visible = True
                PictureCarregando.Refresh()

                btnGerar.Enabled = False
                Try
                    VerificaRegistroAnoMes(TxtAno.Text, TxtMes.Text, TxtVariacao.Text)
                Finally
                    btnGerar.Enabled = True
                End Try

                PictureCarregando.Visible = False
                PictureCarregando.Refresh()

            End If

        End If

    End Sub

    ''' <summary>
    ''' A key for which ValidaTextBox.SoNumeros returns 0 is discarded by marking the event handled.
    ''' The variation, year and month boxes use the same filter.
    ''' </summary>
    Private Sub txtIDBoletim_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIDBoletim.KeyPress
        Dim wKeyAscii As Short = Asc(e.KeyChar)
        wKeyAscii = ValidaTextBox.SoNumeros(wKeyAscii)

        If wKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Returns the rounded mean consumption of up to three readings before the given year and
    ''' month, or 0 when there are none. It is declared without a return type, so it returns Object,
    ''' and callers store the result in Integer variables.
    ''' </summary>
    Public Function BuscaMediaConsumo(ByVal cadastro As Integer, ByVal ano As Integer, ByVal mes As Integer)
        Try

            Dim iconta As Integer = 0
            Dim itot As Integer = 0

            'busca os últimos 3 do contribuinte
            Dim DataSet As New DataSet
            ' Only readings with a consumption strictly before the reference month count, so the
            ' month being checked never averages itself. "Last" follows year and month order.
            Dim Adapter As New SqlClient.SqlDataAdapter("Select TOP 3 * from tb_cadleitura_agua where ((cadastro = @cadastro AND exercicio = @ano and mes < @mes) or (cadastro=@cadastro and exercicio < @ano)) and consumo IS NOT NULL ORDER BY tb_cadleitura_agua.exercicio DESC, tb_cadleitura_agua.mes DESC", conn)
            Adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = cadastro
            Adapter.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Adapter.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Adapter.Fill(DataSet)
            ' Each consumption is added through its text form, and iconta counts the rows found,
            ' from 0 to 3.
            For Each DataRow As DataRow In DataSet.Tables(0).Rows
                itot = itot + DataRow.Item("consumo").ToString
                iconta += 1
            Next
            ' The / operator yields a Double, which is rounded when stored in the Integer itot,
            ' with halves going to the even number. For example, 10, 11 and 12 give 33 / 3 = 11,
            ' and 10 and 11 give 21 / 2 = 10.5, stored as 10. A total of 0, including when no rows
            ' are found, returns 0 without dividing by the count.
            If itot > 0 Then
                itot = itot / iconta
            Else
                itot = 0
            End If
            Return itot

        Catch ex As Exception
            ' Any query or conversion error is passed on to the caller.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Deletes only the rows keyed by WkCodUsuario, the same value the inserts and both report
    ''' queries use. Any error is caught and dropped, so the caller carries on with the check.
    ''' </summary>
    Public Sub LimparTempPosicao()
        Try
            Dim oCmd As New SqlCommand("Delete from tb_tmp_posicao where usuario = @usuario", conn)
            oCmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            oCmd.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
        End Try

    End Sub

    Private Sub txtIDBoletim_TextChanged(sender As Object, e As EventArgs) Handles txtIDBoletim.TextChanged

    End Sub

    Private Sub TxtVariacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVariacao.KeyPress
        Dim wKeyAscii As Short = Asc(e.KeyChar)
        wKeyAscii = ValidaTextBox.SoNumeros(wKeyAscii)

        If wKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The year starts at WkExercicio, while the bulletin id and month start empty. A click with no
    ''' id therefore takes the year and month path and asks for the month.
    ''' </summary>
    Private Sub FrmAgua_RelInconsistencias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtIDBoletim.Text = ""
        TxtAno.Text = WkExercicio
        TxtMes.Text = ""
    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim wKeyAscii As Short = Asc(e.KeyChar)
        wKeyAscii = ValidaTextBox.SoNumeros(wKeyAscii)

        If wKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim wKeyAscii As Short = Asc(e.KeyChar)
        wKeyAscii = ValidaTextBox.SoNumeros(wKeyAscii)

        If wKeyAscii = 0 Then e.Handled = True
    End Sub
End Class
