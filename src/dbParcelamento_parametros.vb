Public Class dbParcelamento_Parametros
    ''' <summary>
    ''' Puts the form back to a blank record: exercise from WkExercicio, no system, today as
    ''' deadline, "N" in both flag combos and "0,00" text in the money and rate boxes.
    ''' TxtParcMoratorio, TxtParcelaAtraso and CmbPessoa are not touched here; Carregar sets them
    ''' itself.
    ''' </summary>
    Sub limpar()
        FrmParcelamentoParametros.TxtID.Text = ""
        FrmParcelamentoParametros.TxtExercicio.Text = WkExercicio
        ' -1 is the same value Carregar puts back when the stored row has no sistema.
        FrmParcelamentoParametros.CmbSistema.SelectedValue = -1
        FrmParcelamentoParametros.TxtLei.Text = ""
        ' Now includes the time of day, so the picker shows the current moment as the default
        ' deadline.
        FrmParcelamentoParametros.TxtDataLimite.Value = Now
        FrmParcelamentoParametros.CmbCorrente.Text = "N"

        FrmParcelamentoParametros.TxtMax_Parcela.Text = ""
        FrmParcelamentoParametros.TxtParcFinal.Text = ""
        FrmParcelamentoParametros.TxtValorLimite.Text = "0,00"
        FrmParcelamentoParametros.TxtDesc_correcao.Text = "0,00"
        FrmParcelamentoParametros.TxtDesc_juros.Text = "0,00"
        FrmParcelamentoParametros.TxtDesc_multa.Text = "0,00"
        FrmParcelamentoParametros.CmbParcelamento.Text = "N"
        FrmParcelamentoParametros.TxtJurosMoratorio.Text = "0,00"
    End Sub
    ''' <summary>
    ''' Binds CmbSistema to tb_sistemas, showing "codigo - descricao" and keeping codigo as the
    ''' value, so it must run before Carregar or limpar set SelectedValue. Any failure shows its
    ''' message and the combo keeps its previous list.
    ''' </summary>
    Sub AlimentaSistema()
        Dim sSQL As String = ""
        Try

            'se estiver gerando cadastro de usuário para o agua mostra apenas agua
            If wkUsuarioAgua = "Sim" Then
                sSQL = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                sSQL = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If
            ' The adapter gets the shared conn; Fill opens it when closed and restores the closed
            ' state afterwards, so no Open or Close is needed here.
            Dim da As New Data.SqlClient.SqlDataAdapter(sSQL, conn)

            Dim ds As New DataSet

            da.Fill(ds)

            FrmParcelamentoParametros.CmbSistema.DataSource = ds.Tables(0).DefaultView

            FrmParcelamentoParametros.CmbSistema.DisplayMember = "coluna12"

            FrmParcelamentoParametros.CmbSistema.ValueMember = "codigo"


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Saves one parameter row: an empty id inserts, and a filled id updates that row after the
    ''' user confirms. The text arguments sistema, parc_moratorio and parcela_atraso stand for
    ''' nullable integer columns, and pessoa is a single character. Both paths stamp usuario with
    ''' WkCodUsuario and data_inclusao with Now, so after an update these hold the last editor and
    ''' edit time.
    ''' </summary>
    Sub Gravar(ByVal id As String,
               ByVal exercicio As Integer,
               ByVal lei As String,
               ByVal data_limite As Date,
               ByVal max_parcela As Integer,
               ByVal desc_correcao As Decimal,
               ByVal desc_multa As Decimal,
               ByVal desc_juros As Decimal,
               ByVal corrente As String,
               ByVal parcelamento As String,
               ByVal valor_limite As Decimal,
               ByVal juros_moratorio As Decimal,
               ByVal sistema As String,
               ByVal parc_moratorio As String,
               ByVal parcela_atraso As String,
               ByVal pessoa As String,
               ByVal parcela_final As Integer)

        ' Answering No clears id, so the edited values are written as a new row rather than
        ' discarded, and the old row stays unchanged.
        If id <> "" Then
            Dim message As String = "Deseja alterar o registro?"
            Dim response = MsgBox(message, vbYesNo)
            If response = vbYes Then
            Else
                id = ""
            End If
        End If

        Dim cmd As New SqlClient.SqlCommand("", conn)
        If id = "" Then  'insert

            cmd.CommandText = "INSERT INTO tb_parcelamento_parametros(exercicio,lei,data_limite,max_parcela,desc_correcao,desc_multa,desc_juros,usuario,data_inclusao,corrente,parcelamento,valor_limite,juros_moratorio,sistema,parc_moratorio,anula_desc_parcela_atraso,pessoa,parcela_final) VALUES (@exercicio,@lei,@data_limite,@max_parcela,@desc_correcao,@desc_multa,@desc_juros,@usuario,@data_inclusao,@corrente,@parcelamento,@valor_limite,@juros_moratorio,@sistema,@parc_moratorio,@anula_desc_parcela_atraso,@pessoa,@parcela_final)"
        Else 'update
            cmd.CommandText = "UPDATE tb_parcelamento_parametros SET exercicio=@exercicio,lei=@lei,data_limite=@data_limite,max_parcela=@max_parcela,desc_correcao=@desc_correcao,desc_multa=@desc_multa,desc_juros=@desc_juros,usuario=@usuario,data_inclusao=@data_inclusao,corrente=@corrente,parcelamento=@parcelamento,valor_limite=@valor_limite,juros_moratorio=@juros_moratorio,sistema=@sistema,parc_moratorio=@parc_moratorio,anula_desc_parcela_atraso=@anula_desc_parcela_atraso,pessoa=@pessoa,parcela_final=@parcela_final where id = @id"
            ' id arrives as text and is converted to int when the command runs; non-numeric text
            ' makes ExecuteNonQuery throw.
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
        End If
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@lei", SqlDbType.VarChar, 150).Value = lei
        ' SqlDbType.Date keeps only the date part, so a deadline picked at 15:30 on a day is
        ' stored as that day.
        cmd.Parameters.Add("@data_limite", SqlDbType.Date).Value = data_limite
        cmd.Parameters.Add("@max_parcela", SqlDbType.Int).Value = max_parcela
        cmd.Parameters.Add("@parcela_final", SqlDbType.Int).Value = parcela_final
        cmd.Parameters.Add("@valor_limite", SqlDbType.Decimal).Value = valor_limite
        cmd.Parameters.Add("@desc_correcao", SqlDbType.Decimal).Value = desc_correcao
        cmd.Parameters.Add("@desc_multa", SqlDbType.Decimal).Value = desc_multa
        cmd.Parameters.Add("@desc_juros", SqlDbType.Decimal).Value = desc_juros
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@corrente", SqlDbType.VarChar, 1).Value = corrente
        cmd.Parameters.Add("@parcelamento", SqlDbType.VarChar, 1).Value = parcelamento
        cmd.Parameters.Add("@juros_moratorio", SqlDbType.Decimal).Value = juros_moratorio
        ' An empty string becomes NULL; any other text must parse as an integer at execution, e.g.
        ' "6" stores 6 and "" stores NULL. The two blocks below follow the same rule.
        If sistema = "" Then
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        If parc_moratorio = "" Then
            cmd.Parameters.Add("@parc_moratorio", SqlDbType.Int).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@parc_moratorio", SqlDbType.Int).Value = parc_moratorio
        End If
        If parcela_atraso = "" Then
            cmd.Parameters.Add("@anula_desc_parcela_atraso", SqlDbType.Int).Value = DBNull.Value
        Else
            cmd.Parameters.Add("@anula_desc_parcela_atraso", SqlDbType.Int).Value = parcela_atraso
        End If

        cmd.Parameters.Add("@pessoa", SqlDbType.VarChar, 1).Value = pessoa

        ' 0 is ConnectionState.Closed, so an already open shared connection is reused. There is no
        ' Try here: if ExecuteNonQuery throws, the exception reaches the caller before Close runs.
        If conn.State = 0 Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Shows the non-deleted rows (data_exclusao NULL) of one exercise in grid, with max_parcela
    ''' renamed parcela_inicial. Rows are ordered by instalment range and deadline, so the ranges
    ''' for the same exercise appear in sequence.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer)
        Try
            Dim ds As New DataSet
            Dim SQL As String = "SELECT ID,exercicio,lei,sistema,max_parcela as parcela_inicial,parcela_final,data_limite,desc_correcao,desc_multa,desc_juros,corrente,parcelamento,valor_limite,juros_moratorio,pessoa FROM tb_parcelamento_parametros where exercicio = @exercicio and data_exclusao is null ORDER BY exercicio,max_parcela,parcela_final,data_limite"
            Dim cmd As New SqlClient.SqlCommand(SQL, conn)
            Try
                If conn.State = 0 Then
                    conn.Open()
                End If
                cmd.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' Other errors are only shown; the dataset then has no table, so ds.Tables(0)
                ' below throws and the outer Catch silently leaves the grid as it was.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            ' Fill names its first table "Table", and that name selects the bound member; the
            ' width changes rely on the query's column order, with ID, exercicio and lei first.
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Loads one row by id into FrmParcelamentoParametros after clearing it with limpar. Nullable
    ''' columns fall back to the same defaults limpar uses ("N", "0,00", blank, -1), and pessoa
    ''' falls back to "Todas". An id with no row makes Rows(0) throw; the message is shown and the
    ''' form stays cleared.
    ''' </summary>
    Sub Carregar(ByVal id As Integer)
        Try
            limpar()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_parcelamento_parametros where id = @id", conn)

            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            FrmParcelamentoParametros.TxtID.Text = row.Item("id").ToString
            FrmParcelamentoParametros.TxtExercicio.Text = row.Item("exercicio").ToString
            FrmParcelamentoParametros.TxtLei.Text = row.Item("lei").ToString
            FrmParcelamentoParametros.TxtDataLimite.Value = row.Item("data_limite")
            FrmParcelamentoParametros.TxtMax_Parcela.Text = row.Item("max_parcela").ToString
            ' When parcela_final is NULL the box keeps the empty text left by limpar.
            If Not IsDBNull(row.Item("parcela_final")) Then
                FrmParcelamentoParametros.TxtParcFinal.Text = row.Item("parcela_final").ToString
            End If
            FrmParcelamentoParametros.TxtDesc_correcao.Text = row.Item("desc_correcao").ToString
            FrmParcelamentoParametros.TxtDesc_multa.Text = row.Item("desc_multa").ToString
            FrmParcelamentoParametros.TxtDesc_juros.Text = row.Item("desc_juros").ToString
            If Not IsDBNull(row.Item("corrente")) Then
                FrmParcelamentoParametros.CmbCorrente.Text = row.Item("corrente").ToString
            Else
                FrmParcelamentoParametros.CmbCorrente.Text = "N"
            End If
            If Not IsDBNull(row.Item("parcelamento")) Then
                FrmParcelamentoParametros.CmbParcelamento.Text = row.Item("parcelamento").ToString
            Else
                FrmParcelamentoParametros.CmbParcelamento.Text = "N"
            End If

            If Not IsDBNull(row.Item("valor_limite")) Then
                FrmParcelamentoParametros.TxtValorLimite.Text = row.Item("valor_limite").ToString
            Else
                FrmParcelamentoParametros.TxtValorLimite.Text = "0,00"
            End If
            If Not IsDBNull(row.Item("juros_moratorio")) Then
                FrmParcelamentoParametros.TxtJurosMoratorio.Text = row.Item("juros_moratorio").ToString
            Else
                FrmParcelamentoParametros.TxtJurosMoratorio.Text = "0,00"
            End If

            If Not IsDBNull(row.Item("sistema")) Then
                FrmParcelamentoParametros.CmbSistema.SelectedValue = CInt(row.Item("sistema"))
            Else
                FrmParcelamentoParametros.CmbSistema.SelectedValue = -1
            End If

            If Not IsDBNull(row.Item("parc_moratorio")) Then
                FrmParcelamentoParametros.TxtParcMoratorio.Text = row.Item("parc_moratorio").ToString
            Else
                FrmParcelamentoParametros.TxtParcMoratorio.Text = ""
            End If
            If Not IsDBNull(row.Item("anula_desc_parcela_atraso")) Then
                FrmParcelamentoParametros.TxtParcelaAtraso.Text = row.Item("anula_desc_parcela_atraso").ToString
            Else
                FrmParcelamentoParametros.TxtParcelaAtraso.Text = ""
            End If

            ' F, J and T map to Física, Jurídica and Todas; any other letter leaves CmbPessoa with
            ' its previous text, since limpar does not reset it.
            If Not IsDBNull(row.Item("pessoa")) Then
                If row.Item("pessoa").ToString = "F" Then
                    FrmParcelamentoParametros.CmbPessoa.Text = "Física"
                End If
                If row.Item("pessoa").ToString = "J" Then
                    FrmParcelamentoParametros.CmbPessoa.Text = "Jurídica"
                End If
                If row.Item("pessoa").ToString = "T" Then
                    FrmParcelamentoParametros.CmbPessoa.Text = "Todas"
                End If
            Else
                FrmParcelamentoParametros.CmbPessoa.Text = "Todas"
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Soft delete: the row stays in the table with the deleting user and time, and AlimentaGrid
    ''' hides it through its data_exclusao IS NULL filter. id is typed Integer, so the concatenated
    ''' value can only be digits and a sign.
    ''' </summary>
    Sub DeletaRegistro(ByVal id As Integer)

        Dim cmd As New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "update tb_parcelamento_parametros set usuario_exclusao = @usuario_exclusao, data_exclusao = @data_exclusao WHERE id = " & id

        cmd.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        cmd.Connection = conn
        If conn.State = 0 Then
            conn.Open()
        End If

        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub
End Class
