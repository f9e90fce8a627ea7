''' <summary>
''' Backs the debt-certificate search form: it fills the system combo, clears the filters, looks up
''' legal-basis texts for a fiscal year, and loads execution batches and their debt rows into grids.
''' Every query uses the shared connection CadSis.conn. Consulta and DetalhamentoParcelamento open
''' it only when it is closed and close it again afterwards, while the lookups let the data adapter
''' open and close it. Consulta writes into FrmConsultaCertidaoDivida.DtGrid directly, whereas
''' DetalhamentoParcelamento formats the grid passed to it. The three BuscaFundamento functions
''' return an empty string when no row or only a null value is found.
''' </summary>
Public Class dbConsultaCertidaoDivida
    ''' <summary>
    ''' Consulta skips each filter whose argument is an empty string, so clearing these texts
    ''' removes the date and year conditions once the cleared values are passed to it.
    ''' </summary>
    Public Sub Limpar()
        FrmConsultaCertidaoDivida.CmbSistema.SelectedValue = -1
        FrmConsultaCertidaoDivida.TxtDataIni.Text = ""
        FrmConsultaCertidaoDivida.TxtDataFin.Text = ""
        FrmConsultaCertidaoDivida.TxtExercicioIni.Text = ""
        FrmConsultaCertidaoDivida.TxtExercicioFin.Text = ""
    End Sub
    ''' <summary>
    ''' Binds the system combo so that SelectedValue yields the numeric codigo while the list shows
    ''' text such as "3 - " followed by the description, ordered by code.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            ' CAST to varchar(max) keeps the whole description in the label.
            Dim Adp9 As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12  " &
                                                     " FROM tb_sistemas order by codigo", CadSis.conn)
            Dim Ds9 As New DataSet

            Adp9.Fill(Ds9)
            FrmConsultaCertidaoDivida.CmbSistema.DataSource = Ds9.Tables(0).DefaultView
            FrmConsultaCertidaoDivida.CmbSistema.DisplayMember = "coluna12"
            FrmConsultaCertidaoDivida.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            ' On failure the message is shown and the combo keeps whatever binding it had before.
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Declared without a return type, so it returns Object holding a String. With no ORDER BY, the
    ''' database decides which row comes first when several active tb_indice rows share the year.
    ''' </summary>
    Public Function BuscaFundamentoMulta(ByVal exercicio As Integer)
        Try
            Dim fundamento As String = ""
            Dim myData As New DataSet
            Dim Adp As New SqlClient.SqlDataAdapter("Select leicobranca from tb_indice where exercicio = @exercicio and dt_exclusao is null", CadSis.conn)
            ' The Integer year is sent as BigInt, which widens without loss.
            Adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            Adp.Fill(myData)
            If (myData.Tables(0).Rows.Count > 0) Then
                Dim myRow As DataRow
                myRow = myData.Tables(0).Rows(0)
                ' A null leicobranca leaves the result as the empty string it started with.
                If IsDBNull(myRow("leicobranca")) = False Then
                    fundamento = myRow("leicobranca")
                End If
            End If
            Return fundamento

        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as BuscaFundamentoMulta, but on the leicobranca_juros column. Errors are shown
    ''' in a message box and yield "".
    ''' </summary>
    Public Function BuscaFundamentoJuros(ByVal exercicio As Integer)
        Try
            Dim fundamento As String = ""
            Dim myData As New DataSet
            Dim Adp As New SqlClient.SqlDataAdapter("Select leicobranca_juros from tb_indice where exercicio = @exercicio and dt_exclusao is null", CadSis.conn)
            Adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            Adp.Fill(myData)
            If (myData.Tables(0).Rows.Count > 0) Then
                Dim myRow As DataRow
                myRow = myData.Tables(0).Rows(0)
                If IsDBNull(myRow("leicobranca_juros")) = False Then
                    fundamento = myRow("leicobranca_juros")
                End If
            End If
            Return fundamento

        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Takes the text from the latest month of the year that has a non-empty observacao. For
    ''' example, if only months 3 and 7 have text, month 7's text is returned.
    ''' </summary>
    Public Function BuscaFundamentoCorre(ByVal exercicio As Integer)
        Try
            Dim fundamento As String = ""
            Dim myData As New DataSet
            Dim Adp As New SqlClient.SqlDataAdapter(
                                      "Select top 1 observacao from tb_referencia where exercicio = @exercicio and not observacao is null and observacao <> '' order by mes desc",
                                      CadSis.conn)
            Adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.BigInt).Value = exercicio
            Adp.Fill(myData)
            If (myData.Tables(0).Rows.Count > 0) Then
                Dim myRow As DataRow
                myRow = myData.Tables(0).Rows(0)
                If IsDBNull(myRow("observacao")) = False Then
                    fundamento = myRow("observacao")
                End If
            End If
            Return fundamento

        Catch ex As Exception

            ' Unlike the other two lookups, errors here raise no message, so a failure looks the
            ' same to the caller as a year with no text.
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Builds the batch query from optional filters. Each filter is appended to the SQL and gets
    ''' its own parameter under the same emptiness test, so the two If blocks must stay in step.
    ''' </summary>
    Public Sub Consulta(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal sistema As String, ByVal exercicio_ini As String, ByVal exercicio_fin As String)
        Try
            Dim dsdados As New DataSet
            ' Qtd counts distinct certificate numbers among the batch's non-deleted debts. The
            ' always-true "not id is null" lets every later filter begin with " and".
            Dim SQLSelect As String = "SELECT tb_execucao.id, tb_execucao.data_geracao,(SELECT count(DISTINCT tb_execucao_debitos.certidao_numero) from tb_execucao_debitos where tb_execucao_debitos.data_exclusao is null and tb_execucao_debitos.id_execucao=tb_execucao.id) as Qtd, tb_execucao.usuario, tb_execucao.sistema, tb_execucao.exercicio_inicial, tb_execucao.exercicio_final, tb_execucao.executa_parcelamento, tb_execucao.divida, tb_execucao.valor_acima, tb_execucao.tipo_execucao FROM tb_execucao WHERE not tb_execucao.id is null "

            ' The date range applies only when both dates are filled in; a single date is ignored.
            If datainicial <> "" And datafinal <> "" Then
                ' Style 23 renders data_geracao as yyyy-mm-dd text. BETWEEN then compares strings
                ' and includes both end days whatever the time of day.
                SQLSelect &= " and CONVERT(CHAR(10),data_geracao,23) BETWEEN @datainicial and @datafinal"
            End If

            If sistema <> "" Then
                SQLSelect &= " and tb_execucao.sistema = @sistema"
            End If
            ' Both year filters test equality with the stored start or end year, not whether a
            ' year falls inside a range.
            If exercicio_ini <> "" Then
                SQLSelect &= " and tb_execucao.exercicio_inicial = @exercicio_ini"
            End If
            If exercicio_fin <> "" Then
                SQLSelect &= " and tb_execucao.exercicio_final = @exercicio_fin"
            End If

            SQLSelect &= " ORDER BY tb_execucao.id"

            Dim Cmd As New SqlClient.SqlCommand(SQLSelect, CadSis.conn)
            If datainicial <> "" And datafinal <> "" Then
                ' Mid rearranges a dd/mm/yyyy text by taking characters 7–10 as year, 4–5 as month
                ' and 1–2 as day, which gives the yyyy-mm-dd form compared above. Any other layout
                ' produces a mismatched string.
                Cmd.Parameters.AddWithValue("@datainicial", Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2))
                Cmd.Parameters.AddWithValue("@datafinal", Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2))
            End If
            If sistema <> "" Then
                Cmd.Parameters.AddWithValue("@sistema", sistema)
            End If
            If exercicio_ini <> "" Then
                Cmd.Parameters.AddWithValue("@exercicio_ini", exercicio_ini)
            End If
            If exercicio_fin <> "" Then
                Cmd.Parameters.AddWithValue("@exercicio_fin", exercicio_fin)
            End If
            Try
                ' Opens only when closed, so an already open shared connection is reused.
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Dim dpdados As New SqlClient.SqlDataAdapter(Cmd)
                dsdados.EnforceConstraints = False
                dpdados.Fill(dsdados)
            Catch OleDbEX As OleDb.OleDbException
                Throw New Exception("Erro BD : " & OleDbEX.Message)
            Catch ex As Exception
                ' After an error here, dsdados has no table, and Tables(0) below throws into the
                ' silent outer Catch.
                MsgBox(ex.Message)
            Finally
                ' Closes the shared connection even if it was open before this call, so callers
                ' cannot rely on it staying open.
                CadSis.conn.Close()
                Cmd.Dispose()
            End Try


            With FrmConsultaCertidaoDivida.DtGrid
                .DataSource = dsdados
                ' Tables(0).ToString returns the table's name, which DataMember needs to pick that
                ' table out of the DataSet.
                .DataMember = dsdados.Tables(0).ToString
                .RowHeadersVisible = False
                ' Column indexes follow the SELECT list order: 0 is id (hidden), 2 is the computed
                ' Qtd, and 10 is tipo_execucao.
                .Columns(0).Width = 100
                .Columns(0).Visible = False
                .Columns(1).Width = 120
                .Columns(2).Width = 120
                .Columns(3).Width = 80
                .Columns(4).Width = 80
                .Columns(5).Width = 120
                .Columns(6).Width = 120
                .Columns(7).Width = 170
                .Columns(8).Width = 170
                .Columns(9).Width = 120
                .Columns(10).Width = 120
                .Columns(0).HeaderText = "ID"
                .Columns(1).HeaderText = "Data Geração"
                .Columns(2).HeaderText = "Qtd. Certidão"
                .Columns(3).HeaderText = "Usuário"
                .Columns(4).HeaderText = "Sistema"
                .Columns(5).HeaderText = "Exercicio Inicial"
                .Columns(6).HeaderText = "Exercicio Final"
                .Columns(7).HeaderText = "Executa Parcelamento"
                .Columns(8).HeaderText = "Divida"
                .Columns(9).HeaderText = "Valor Acima"
                .Columns(10).HeaderText = "Tipo Execução"
            End With

        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Lists the non-deleted debts of one execution together with the taxpayer name. Because of the
    ''' inner join, debts without a matching tb_contribuinte row are left out.
    ''' </summary>
    Public Sub DetalhamentoParcelamento(ByVal grid As DataGridView, ByVal id_execucao As String)
        Try
            Dim dsdados As New DataSet
            ' The fifth column is unnamed and joins code and name with "-". convert to varchar
            ' without a length uses 30 characters, so longer names are cut.
            Dim SQLSelect As String = "SELECT tb_execucao_debitos.id, tb_execucao_debitos.id_execucao, tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, convert(VARCHAR,tb_execucao_debitos.contribuinte) + '-' + convert(varchar, tb_contribuinte.nome), tb_execucao_debitos.sistema, tb_execucao_debitos.cadastro, tb_execucao_debitos.valor_corrigido FROM tb_execucao_debitos inner join tb_contribuinte on tb_execucao_debitos.contribuinte = tb_contribuinte.codigo  WHERE tb_execucao_debitos.id_execucao= @id_execucao"
            SQLSelect &= " and tb_execucao_debitos.data_exclusao is null"
            ' Sorting by year, then certificate number, groups each certificate's debts together.
            SQLSelect &= " ORDER BY tb_execucao_debitos.certidao_exercicio,tb_execucao_debitos.certidao_numero"


            Dim Cmd As New SqlClient.SqlCommand(SQLSelect, CadSis.conn)
            ' The id arrives as text and is sent as an nvarchar parameter, which SQL Server
            ' converts for the comparison with id_execucao.
            Cmd.Parameters.AddWithValue("@id_execucao", id_execucao)
            Try
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                Dim dpdados As New SqlClient.SqlDataAdapter(Cmd)
                dsdados.EnforceConstraints = False
                dpdados.Fill(dsdados)
            Catch OleDbEX As OleDb.OleDbException
                Throw New Exception("Erro BD : " & OleDbEX.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' As in Consulta, the shared connection is closed whether or not the fill
                ' succeeded.
                CadSis.conn.Close()
                Cmd.Dispose()
            End Try


            With grid
                .DataSource = dsdados
                .DataMember = dsdados.Tables(0).ToString
                .RowHeadersVisible = False
                .Columns(0).Visible = False
                .Columns(0).Width = 50
                .Columns(1).Width = 100
                .Columns(2).Width = 100
                .Columns(3).Width = 120
                ' Index 4 is the combined code-name column, so it gets the widest setting.
                .Columns(4).Width = 300
                .Columns(5).Width = 120
                .Columns(6).Width = 120
                .Columns(7).Width = 160
                .Columns(0).HeaderText = "ID"
                .Columns(1).HeaderText = "ID Execução"
                .Columns(2).HeaderText = "Exercicio"
                .Columns(3).HeaderText = "Certidão Numero"
                .Columns(4).HeaderText = "Contribuinte"
                .Columns(5).HeaderText = "Sistema"
                .Columns(6).HeaderText = "Cadastro"
                .Columns(7).HeaderText = "Valor Corrigido"
            End With

        Catch ex As Exception

        End Try
    End Sub
End Class
