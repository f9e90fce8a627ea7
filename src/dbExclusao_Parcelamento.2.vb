' Helpers for a form that lists a contributor's active installment agreements and cancels them.
' They fill the form's combo boxes and grid, look up contributors, and count paid debts.
' Cancelling means clearing payment marks on linked debt rows, deleting the agreement's own rows,
' and stamping the agreement and its water link as excluded. Every method shares the module-level
' connection conn: the command methods open it if closed and close it when done. The writes run
' without a shared transaction, so each statement takes effect as soon as it executes.
Imports System.Data.SqlClient

Public Class dbExclusao_Parcelamento

    ''' <summary>
    ''' Resets every input and clears the grid. The exclusion date defaults to the current moment,
    ''' so a later atualizaParcelamento call receives today unless the user changes it.
    ''' </summary>
    Public Sub Limpar()
        FrmExclusao_Parcelamento.TxtDataExclusao.Value = Now
        FrmExclusao_Parcelamento.TxtContribuinte.Text = ""
        FrmExclusao_Parcelamento.CmbContribuinte.SelectedValue = -1
        FrmExclusao_Parcelamento.CmbSistema.SelectedValue = -1
        FrmExclusao_Parcelamento.TxtCadastro.Text = ""
        FrmExclusao_Parcelamento.GridItens.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Binds CmbContribuinte to contributors with no dt_exclusao, sorted by name. It shows nome and
    ''' yields codigo as the value. Fill opens and closes conn itself when it is closed. On error
    ''' the message box appears and the combo keeps whatever source it had.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Dim Da As System.Data.SqlClient.SqlDataAdapter
        Dim Ds As System.Data.DataSet
        Dim Dr As System.Data.DataRow
        Dim Sql As String
        Try
            Sql = "select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome"
            Da = New SqlDataAdapter(Sql, conn)
            Ds = New DataSet
            Da.Fill(Ds)
            FrmExclusao_Parcelamento.CmbContribuinte.DataSource = Ds.Tables(0).DefaultView
            FrmExclusao_Parcelamento.CmbContribuinte.DisplayMember = "nome"
            FrmExclusao_Parcelamento.CmbContribuinte.ValueMember = "codigo"


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Binds CmbSistema to every system ordered by codigo. The display text is built in SQL as
    ''' coluna12, and codigo is the value.
    ''' </summary>
    Public Sub AlimentaSistema()
        Dim Da As System.Data.SqlClient.SqlDataAdapter
        Dim Ds As System.Data.DataSet
        Dim Dr As System.Data.DataRow
        Dim Sql As String
        Try
            ' CAST to varchar(max) keeps the whole descricao in the display text. Codigo 3 shows as
            ' "3 - " followed by all of descricao.
            Sql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            Da = New SqlDataAdapter(Sql, conn)
            Ds = New DataSet
            Da.Fill(Ds)
            FrmExclusao_Parcelamento.CmbSistema.DataSource = Ds.Tables(0).DefaultView
            FrmExclusao_Parcelamento.CmbSistema.DisplayMember = "coluna12"
            FrmExclusao_Parcelamento.CmbSistema.ValueMember = "codigo"


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Returns "Erro" when no tb_contribuinte row has this codigo and "" when at least one does.
    ''' With no As clause the result is an Object. There is no Try, so a database error reaches the
    ''' caller. conn is closed afterwards even if it was open before the call.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)
        Dim cmd As SqlCommand = New SqlCommand("", conn)

        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim nRegistros As Integer = cmd.ExecuteScalar
        conn.Close()

        If nRegistros = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Finds the contributor owning a register and returns 0 when nothing matches. System 2 is
    ''' looked up in tb_cadastro_iptu for the current WkExercicio. Any other system is looked up in
    ''' tb_cadastro_financeiro by sistema and seqsistema. Example: sistema 2 and seqsistema 1234
    ''' searches cadastro 1234 in the current exercise.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim no As Integer = 0
        Dim Ds As New System.Data.DataSet
        Dim Dr As System.Data.DataRow
        Dim Da As System.Data.SqlClient.SqlDataAdapter
        Dim Sql As String = ""

        If sistema = 2 Then
            Da = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            Da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            Da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            Da = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            Da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        Da.Fill(Ds)
        ' Only the first matching row is read; any further rows with other contributors are
        ' ignored.
        If Ds.Tables(0).Rows.Count > 0 Then
            Dr = Ds.Tables(0).Rows(0)
            ' The value goes through ToString and then an implicit Integer conversion. A NULL
            ' contribuinte becomes an empty string, which cannot convert and throws.
            no = Dr("contribuinte").ToString
        End If

        Return no

    End Function

    ''' <summary>
    ''' Shows the contributor's agreements that are not yet excluded for one system and register,
    ''' oldest data_parcelamento first. The grid gets one row per agreement.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As Integer, ByVal sistema As String, ByVal cadastro As String)
        ' Clearing first makes a repeated query replace the grid contents instead of appending to
        ' them.
        FrmExclusao_Parcelamento.GridItens.Rows.Clear()
        Dim Dr As DataRow
        Dim Row As DataGridViewRow
        Dim cell1 As DataGridViewCell
        Dim cell2 As DataGridViewCell
        Dim cell3 As DataGridViewCell
        Dim cell4 As DataGridViewCell
        Dim cell5 As DataGridViewCell
        Dim cell6 As DataGridViewCell
        Dim cell7 As DataGridViewCell
        Dim cell8 As DataGridViewCell
        Dim cell9 As DataGridViewCell
        Dim cell10 As DataGridViewCell
        Dim cell11 As DataGridViewCell
        Dim cell12 As DataGridViewCell
        Dim Ds As New DataSet
        Dim Da As SqlDataAdapter
        Dim Sql As String
        Try
            Sql = "Select * from tb_parcelamento where data_exclusao is null and contribuinte = @contribuinte and sistema = @sistema and cadastro = @cadastro"
            Sql = Sql & " order by data_parcelamento"


            Da = New SqlDataAdapter(Sql, conn)
            Da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            ' sistema and cadastro arrive as text but are sent as BigInt. Text that is not a
            ' number makes Fill throw, the Catch shows the message, and the grid stays empty.
            Da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            Da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            Da.Fill(Ds)

            ' Twelve cells are added in a fixed order: id, dates, count, debt codes, then the six
            ' money columns. GridItens columns must follow this order. ToString turns NULLs into
            ' empty text and formats dates and numbers with the current culture.
            For Each Dr In Ds.Tables(0).Rows
                Row = New DataGridViewRow()

                cell1 = New DataGridViewTextBoxCell()
                cell1.Value = Dr("id").ToString
                Row.Cells.Add(cell1)

                cell2 = New DataGridViewTextBoxCell()
                cell2.Value = Dr("data_parcelamento").ToString
                Row.Cells.Add(cell2)

                cell3 = New DataGridViewTextBoxCell()
                cell3.Value = Dr("vencimento").ToString
                Row.Cells.Add(cell3)

                cell4 = New DataGridViewTextBoxCell()
                cell4.Value = Dr("qtd_parcela").ToString
                Row.Cells.Add(cell4)

                cell5 = New DataGridViewTextBoxCell()
                cell5.Value = Dr("cddivida_parc").ToString
                Row.Cells.Add(cell5)

                cell6 = New DataGridViewTextBoxCell()
                cell6.Value = Dr("cdsubdivida_parc").ToString
                Row.Cells.Add(cell6)

                cell7 = New DataGridViewTextBoxCell()
                cell7.Value = Dr("valor").ToString
                Row.Cells.Add(cell7)

                cell8 = New DataGridViewTextBoxCell()
                cell8.Value = Dr("correcao").ToString
                Row.Cells.Add(cell8)

                cell9 = New DataGridViewTextBoxCell()
                cell9.Value = Dr("multa").ToString
                Row.Cells.Add(cell9)

                cell10 = New DataGridViewTextBoxCell()
                cell10.Value = Dr("juros").ToString
                Row.Cells.Add(cell10)

                cell11 = New DataGridViewTextBoxCell()
                cell11.Value = Dr("honorario").ToString
                Row.Cells.Add(cell11)

                cell12 = New DataGridViewTextBoxCell()
                cell12.Value = Dr("valor_corrigido").ToString
                Row.Cells.Add(cell12)


                FrmExclusao_Parcelamento.GridItens.Rows.Add(Row)
                Row = Nothing

            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Counts this contributor's tb_cadastro_financeiro rows for the exact system, register, debt
    ''' and subdebt that carry a non-null pagamento. It returns that number, so 0 means none are
    ''' paid. There is no Try, so database errors propagate.
    ''' </summary>
    Public Function VerificaPagamento(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim cmd As SqlCommand = New SqlCommand("", conn)

        cmd.CommandText = "select count(*) from tb_cadastro_financeiro where contribuinte = @contribuinte and sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida and cdsubdivida = @cdsubdivida and not pagamento is null"
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Connection = conn

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim nPagamentos As Integer = cmd.ExecuteScalar
        conn.Close()

        Return nPagamentos

    End Function

    ''' <summary>
    ''' Clears pagamento on the tb_cadastro_financeiro_seq rows tied to an agreement, then deletes
    ''' the seq rows keyed by the agreement's own debt codes. Returns "" on success and "Erro" on
    ''' any exception. Outside system 100 the join filters on finan columns that atualizafinan sets
    ''' to null, so this must run before atualizafinan or it matches nothing.
    ''' </summary>
    Public Function atualizaseq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_parcelamento As Date, ByVal id_parcelamento As Double)
        Dim Sql As String = ""
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        Try

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.Connection = conn

            ' System 100 finds the linked rows through tb_parcelamento_det entries whose id equals
            ' id_parcelamento. The other parameters play no part in that match.
            If sistema = 100 Then
                Sql = "update tb_cadastro_financeiro_seq set pagamento = null from tb_cadastro_financeiro_seq as seq inner join tb_parcelamento_det as finan on seq.sistema = finan.sistema and seq.seqsistema = finan.cadastro and seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida and finan.id = @id_parcelamento"
            Else
                ' For debt 99 with subdebt 99, seqsistema is matched against nrparcelamento, not
                ' seqsistema, and sistema is not filtered.
                If cddivida = 99 And cdsubdivida = 99 Then
                    Sql = "update tb_cadastro_financeiro_seq set pagamento = null from tb_cadastro_financeiro_seq as seq inner join tb_cadastro_financeiro as finan on seq.sistema = finan.sistema and seq.seqsistema = finan.seqsistema and seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida where finan.nrparcelamento = @seqsistema and finan.cddivida_parc = @cddivida and finan.cdsubdivida_parc = @cdsubdivida and finan.data_parcelamento=@data_parcelamento"
                Else
                    Sql = "update tb_cadastro_financeiro_seq set pagamento = null from tb_cadastro_financeiro_seq as seq inner join tb_cadastro_financeiro as finan on seq.sistema = finan.sistema and seq.seqsistema = finan.seqsistema and seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida and finan.sistema = @sistema and finan.seqsistema = @seqsistema and finan.cddivida_parc = @cddivida and finan.cdsubdivida_parc = @cdsubdivida and finan.data_parcelamento=@data_parcelamento"
                End If
            End If

            cmd.CommandText = Sql
            ' @data_parcelamento is added only when the chosen SQL uses it. The other five are
            ' always added, and the delete below reuses four of them from this same collection.
            If Not sistema = 100 Then
                cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            End If
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@id_parcelamento", SqlDbType.BigInt).Value = id_parcelamento
            cmd.ExecuteNonQuery()


            ' Matches the plain cddivida and cdsubdivida columns, not the _parc ones. Example:
            ' sistema 5, seqsistema 10 and codes 99/99 remove the seq rows with exactly that key.
            cmd.CommandText = "delete from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
            cmd.ExecuteNonQuery()

            ' If the update throws, the delete never runs and the Catch still closes conn. If the
            ' delete throws, the update has already taken effect.
            conn.Close()

            Return ""

        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Does on tb_cadastro_financeiro what atualizaseq does on the seq table. Linked debts lose
    ''' pagamento, data_parcelamento and both _parc codes, which undoes their link to the agreement.
    ''' The agreement's own rows are then deleted. Returns "" or "Erro".
    ''' </summary>
    Public Function atualizafinan(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_parcelamento As Date, ByVal id_parcelamento As Double)
        Dim Sql As String = ""
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        Try

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.Connection = conn

            ' For system 100 the rows to clear are found through tb_parcelamento_det by
            ' id_parcelamento, as in atualizaseq.
            If sistema = 100 Then
                Sql = "update tb_cadastro_financeiro set pagamento = null,data_parcelamento = null,cddivida_parc=null,cdsubdivida_parc=null from tb_cadastro_financeiro as seq inner join tb_parcelamento_det as finan on seq.sistema = finan.sistema and seq.seqsistema = finan.cadastro and seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida and finan.id = @id_parcelamento"
            Else
                If cddivida = 99 And cdsubdivida = 99 Then
                    ' As in atualizaseq, the 99/99 case matches nrparcelamento against seqsistema
                    ' for any system.
                    Sql = "update tb_cadastro_financeiro set pagamento = null,data_parcelamento = null,cddivida_parc=null,cdsubdivida_parc=null where nrparcelamento = @seqsistema and cddivida_parc = @cddivida and cdsubdivida_parc = @cdsubdivida and data_parcelamento=@data_parcelamento"
                Else
                    Sql = "update tb_cadastro_financeiro set pagamento = null,data_parcelamento = null,cddivida_parc=null,cdsubdivida_parc=null where sistema = @sistema and seqsistema = @seqsistema and cddivida_parc = @cddivida and cdsubdivida_parc = @cdsubdivida and data_parcelamento=@data_parcelamento"
                End If
            End If

            cmd.CommandText = Sql
            ' Here @data_parcelamento is always added, including for system 100, where the SQL
            ' does not reference it.
            cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@id_parcelamento", SqlDbType.BigInt).Value = id_parcelamento
            cmd.ExecuteNonQuery()


            ' The delete keys on the agreement's own debt codes. Rows just cleared by the update
            ' are kept unless they share this exact key.
            cmd.CommandText = "delete from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
            cmd.ExecuteNonQuery()

            conn.Close()

            Return ""

        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Marks agreement id as excluded with the given date and WkCodUsuario instead of deleting it.
    ''' ConsultaDivida filters on data_exclusao is null, so the agreement stops appearing there. An
    ''' id with no row still returns "".
    ''' </summary>
    Public Function atualizaParcelamento(ByVal id As Integer, ByVal data_exclusao As Date)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        Try

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.Connection = conn
            cmd.CommandText = "update tb_parcelamento set data_exclusao = @data_exclusao,usuario_exclusao = @usuario_exclusao where id = @id"

            cmd.Parameters.Add("@data_exclusao", SqlDbType.Date).Value = data_exclusao
            cmd.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.ExecuteNonQuery()
            conn.Close()

            Return ""

        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Applies the same exclusion stamp to every tb_agua_vinculo_parcelamento row whose
    ''' id_parcelamento equals id. Zero matching rows is not treated as an error.
    ''' </summary>
    Public Function AtualizaVinculoAgua(ByVal id As Integer, ByVal data_exclusao As Date)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        Try

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.Connection = conn
            cmd.CommandText = "update tb_agua_vinculo_parcelamento set dt_exclusao = @data_exclusao,usuario_exclusao = @usuario_exclusao where id_parcelamento = @id"

            cmd.Parameters.Add("@data_exclusao", SqlDbType.Date).Value = data_exclusao
            cmd.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.ExecuteNonQuery()
            conn.Close()

            Return ""

        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try

    End Function

End Class
