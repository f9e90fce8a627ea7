' Keeps the installment-plan parameters of tb_parcelamento_parametros in step with the
' FrmParcelamentoParametros form, using the shared conn connection and writing values straight
' into the form's controls. AlimentaSistema binds the sistema combo from tb_sistemas. AlimentaGrid
' lists the live rows of one exercicio, and Carregar resets the form with limpar before filling it
' from one id. Gravar inserts or updates from values passed in, and DeletaRegistro only stamps
' exclusion fields, which makes the row vanish from AlimentaGrid's list because that query keeps
' rows whose data_exclusao is null. Carregar and limpar set CmbSistema.SelectedValue, which relies
' on the ValueMember that AlimentaSistema assigns.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Public Class dbParcelamento_Parametros
    ''' <summary>
    ''' Puts every field back to its blank state. Exercicio returns to the session's WkExercicio,
    ''' the date to now, the S/N combos to "N" and the amounts to "0,00" in comma-decimal text.
    ''' Carregar calls this first, so any column it skips keeps these values.
    ''' </summary>
    Public Sub limpar()
        FrmParcelamentoParametros.TxtID.Text = ""
        FrmParcelamentoParametros.TxtExercicio.Text = WkExercicio
        ' -1 is the no-system value; Carregar uses the same value when the row's sistema is null.
        FrmParcelamentoParametros.CmbSistema.SelectedValue = -1
        FrmParcelamentoParametros.TxtLei.Text = ""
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
    ''' Fills CmbSistema with tb_sistemas rows shown as "codigo - descricao" while the bound value
    ''' stays codigo. When wkUsuarioAgua is "Sim" the list holds only codigos 1 and 6. Any error is
    ''' shown in a message box, and the combo keeps its previous list.
    ''' </summary>
    Sub AlimentaSistema()
        Dim clsC = New SqlClient.SqlCommand
        Try
            Dim strQuery As String = ""
            If wkUsuarioAgua = "Sim" Then
                strQuery = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                strQuery = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If
            ' The adapter opens conn for Fill if it is closed and returns it to its earlier state
            ' afterwards, so no explicit Open is needed here.
            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(strQuery, conn)
            Dim ds As DataSet = New DataSet()
            da.Fill(ds)
            FrmParcelamentoParametros.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmParcelamentoParametros.CmbSistema.DisplayMember = "coluna12"
            FrmParcelamentoParametros.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            clsC.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Saves one parameter row. An empty id inserts; a non-empty id asks the user and then updates
    ''' that row. Both statements stamp usuario with WkCodUsuario and data_inclusao with the current
    ''' time, so an update replaces the stored inclusion date as well.
    ''' </summary>
    Sub Gravar(id As String, exercicio As Integer, lei As String, data_limite As Date, max_parcela As Integer, desc_correcao As Decimal, desc_multa As Decimal, desc_juros As Decimal, corrente As String, parcelamento As String, valor_limite As Decimal, juros_moratorio As Decimal, sistema As String, parc_moratorio As String, parcela_atraso As String, pessoa As String, parcela_final As Integer)
        If Not id = "" Then
            ' Answering No clears id, so the call goes on to insert a new row with these values
            ' instead of cancelling.
            If MsgBox("Deseja alterar o registro?", vbYesNo) = vbNo Then
                id = ""
            End If
        End If

        Dim clsc As New SqlCommand("", conn)

        If id = "" Then
            clsc.CommandText = "INSERT INTO tb_parcelamento_parametros(exercicio,lei,data_limite,max_parcela,desc_correcao,desc_multa,desc_juros,usuario,data_inclusao,corrente,parcelamento,valor_limite,juros_moratorio,sistema,parc_moratorio,anula_desc_parcela_atraso,pessoa,parcela_final) VALUES (@exercicio,@lei,@data_limite,@max_parcela,@desc_correcao,@desc_multa,@desc_juros,@usuario,@data_inclusao,@corrente,@parcelamento,@valor_limite,@juros_moratorio,@sistema,@parc_moratorio,@anula_desc_parcela_atraso,@pessoa,@parcela_final)"
        Else
            clsc.CommandText = "UPDATE tb_parcelamento_parametros SET exercicio=@exercicio,lei=@lei,data_limite=@data_limite,max_parcela=@max_parcela,desc_correcao=@desc_correcao,desc_multa=@desc_multa,desc_juros=@desc_juros,usuario=@usuario,data_inclusao=@data_inclusao,corrente=@corrente,parcelamento=@parcelamento,valor_limite=@valor_limite,juros_moratorio=@juros_moratorio,sistema=@sistema,parc_moratorio=@parc_moratorio,anula_desc_parcela_atraso=@anula_desc_parcela_atraso,pessoa=@pessoa,parcela_final=@parcela_final where id = @id"
            ' id arrives as text; the Int parameter needs it to hold a whole number, or
            ' ExecuteNonQuery fails.
            clsc.Parameters.Add("@id", SqlDbType.Int).Value = id
        End If
        clsc.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        clsc.Parameters.Add("@lei", SqlDbType.VarChar, 150).Value = lei
        clsc.Parameters.Add("@data_limite", SqlDbType.Date).Value = data_limite
        ' max_parcela is the first installment of the range; AlimentaGrid shows it as
        ' parcela_inicial beside parcela_final.
        clsc.Parameters.Add("@max_parcela", SqlDbType.Int).Value = max_parcela
        clsc.Parameters.Add("@parcela_final", SqlDbType.Int).Value = parcela_final
        clsc.Parameters.Add("@valor_limite", SqlDbType.Decimal).Value = valor_limite
        clsc.Parameters.Add("@desc_correcao", SqlDbType.Decimal).Value = desc_correcao
        clsc.Parameters.Add("@desc_multa", SqlDbType.Decimal).Value = desc_multa
        clsc.Parameters.Add("@desc_juros", SqlDbType.Decimal).Value = desc_juros
        clsc.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        clsc.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now
        clsc.Parameters.Add("@corrente", SqlDbType.VarChar, 1).Value = corrente
        clsc.Parameters.Add("@parcelamento", SqlDbType.VarChar, 1).Value = parcelamento
        clsc.Parameters.Add("@juros_moratorio", SqlDbType.Decimal).Value = juros_moratorio
        ' An empty sistema, parc_moratorio or parcela_atraso is stored as NULL; any other text
        ' must convert to an integer for the Int parameter.
        If sistema = "" Then
            clsc.Parameters.Add("@sistema", SqlDbType.Int).Value = DBNull.Value
        Else
            clsc.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If
        If parc_moratorio = "" Then
            clsc.Parameters.Add("@parc_moratorio", SqlDbType.Int).Value = DBNull.Value
        Else
            clsc.Parameters.Add("@parc_moratorio", SqlDbType.Int).Value = parc_moratorio
        End If
        ' parcela_atraso is written to the column anula_desc_parcela_atraso, which Carregar reads
        ' back into TxtParcelaAtraso.
        If parcela_atraso = "" Then
            clsc.Parameters.Add("@anula_desc_parcela_atraso", SqlDbType.Int).Value = DBNull.Value
        Else
            clsc.Parameters.Add("@anula_desc_parcela_atraso", SqlDbType.Int).Value = parcela_atraso
        End If
        ' One character; Carregar turns F, J and T back into Física, Jurídica and Todas.
        clsc.Parameters.Add("@pessoa", SqlDbType.VarChar, 1).Value = pessoa
        ' The connection is opened only when closed and closed after the write; if ExecuteNonQuery
        ' throws, the exception reaches the caller before Close runs.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        clsc.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Binds grid to the rows of one exercicio that have no data_exclusao, ordered by first
    ''' installment, last installment and date limit. The first three columns (ID, exercicio, lei)
    ''' are narrowed to 50 pixels. If the query fails, the message is shown, the grid gets the empty
    ''' DataSet, and the outer Catch quietly ends the method when Tables(0) is missing.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, exercicio As Integer)
        Try
            Dim tabela2 As New DataSet
            Dim SQLdp0 As String = ""
            SQLdp0 = "SELECT ID,exercicio,lei,sistema,max_parcela as parcela_inicial,parcela_final,data_limite,desc_correcao,desc_multa,desc_juros,corrente,parcelamento,valor_limite,juros_moratorio,pessoa FROM tb_parcelamento_parametros where exercicio = @exercicio and data_exclusao is null ORDER BY exercicio,max_parcela,parcela_final,data_limite"
            Dim CmdP0 = New SqlCommand(SQLdp0, conn)

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                CmdP0.Parameters.Add("exercicio", SqlDbType.Int).Value = exercicio
                Dim adp0 As New SqlDataAdapter(CmdP0)
                tabela2.EnforceConstraints = False
                adp0.Fill(tabela2)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Closes conn after the fill even if it was open before the call.
                conn.Close()
                CmdP0.Dispose()
            End Try

            grid.DataSource = tabela2
            ' Fill with no table name creates a table named "Table", and that name becomes the
            ' DataMember.
            grid.DataMember = (tabela2.Tables(0).ToString)

            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 50
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads one row by id into the form. A missing id makes Rows(0) throw, which appears as a
    ''' message box after limpar has already cleared the form. Null columns get the same defaults
    ''' limpar uses: "N" for the flags, "0,00" for the amounts, -1 for sistema and empty text for
    ''' the installment fields.
    ''' </summary>
    Sub Carregar(id As Integer)
        Try
            limpar()
            Dim tabela As New DataSet
            Dim adp As New SqlDataAdapter("Select * from tb_parcelamento_parametros where id = @id", conn)
            adp.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            adp.Fill(tabela)
            With tabela.Tables(0).Rows(0)
                FrmParcelamentoParametros.TxtID.Text = .Item("id").ToString
                FrmParcelamentoParametros.TxtExercicio.Text = .Item("exercicio").ToString
                FrmParcelamentoParametros.TxtLei.Text = .Item("lei").ToString
                FrmParcelamentoParametros.TxtDataLimite.Text = .Item("data_limite").ToString
                FrmParcelamentoParametros.TxtMax_Parcela.Text = .Item("max_parcela").ToString
                ' A null parcela_final leaves the empty text set by limpar.
                If Not IsDBNull(.Item("parcela_final")) Then
                    FrmParcelamentoParametros.TxtParcFinal.Text = .Item("parcela_final").ToString
                End If
                FrmParcelamentoParametros.TxtDesc_correcao.Text = .Item("desc_correcao").ToString
                FrmParcelamentoParametros.TxtDesc_multa.Text = .Item("desc_multa").ToString
                FrmParcelamentoParametros.TxtDesc_juros.Text = .Item("desc_juros").ToString
                If Not IsDBNull(.Item("corrente")) Then
                    FrmParcelamentoParametros.CmbCorrente.Text = .Item("corrente").ToString
                Else
                    FrmParcelamentoParametros.CmbCorrente.Text = "N"
                End If
                If Not IsDBNull(.Item("parcelamento")) Then
                    FrmParcelamentoParametros.CmbParcelamento.Text = .Item("parcelamento").ToString
                Else
                    FrmParcelamentoParametros.CmbParcelamento.Text = "N"
                End If
                If Not IsDBNull(.Item("valor_limite")) Then
                    FrmParcelamentoParametros.TxtValorLimite.Text = .Item("valor_limite").ToString
                Else
                    FrmParcelamentoParametros.TxtValorLimite.Text = "0,00"
                End If
                If Not IsDBNull(.Item("juros_moratorio")) Then
                    FrmParcelamentoParametros.TxtJurosMoratorio.Text = .Item("juros_moratorio").ToString
                Else
                    FrmParcelamentoParametros.TxtJurosMoratorio.Text = "0,00"
                End If
                If Not IsDBNull(.Item("sistema")) Then
                    FrmParcelamentoParametros.CmbSistema.SelectedValue = .Item("sistema").ToString
                Else
                    FrmParcelamentoParametros.CmbSistema.SelectedValue = -1
                End If
                If Not IsDBNull(.Item("parc_moratorio")) Then
                    FrmParcelamentoParametros.TxtParcMoratorio.Text = .Item("parc_moratorio").ToString
                Else
                    FrmParcelamentoParametros.TxtParcMoratorio.Text = ""
                End If
                If Not IsDBNull(.Item("anula_desc_parcela_atraso")) Then
                    FrmParcelamentoParametros.TxtParcelaAtraso.Text = .Item("anula_desc_parcela_atraso").ToString
                Else
                    FrmParcelamentoParametros.TxtParcelaAtraso.Text = ""
                End If
                ' Only F, J and T are mapped; any other non-null value leaves CmbPessoa as it was,
                ' because limpar does not reset that combo.
                If Not IsDBNull(.Item("pessoa")) Then
                    If .Item("pessoa").ToString = "F" Then
                        FrmParcelamentoParametros.CmbPessoa.Text = "Física"
                    End If
                    If .Item("pessoa").ToString = "J" Then
                        FrmParcelamentoParametros.CmbPessoa.Text = "Jurídica"
                    End If
                    If .Item("pessoa").ToString = "T" Then
                        FrmParcelamentoParametros.CmbPessoa.Text = "Todas"
                    End If
                Else
                    FrmParcelamentoParametros.CmbPessoa.Text = "Todas"
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Marks a row deleted by recording the current user and time rather than removing it.
    ''' AlimentaGrid hides it from then on, but Carregar still loads it, because Carregar's query
    ''' does not check data_exclusao.
    ''' </summary>
    Sub DeletaRegistro(id As Integer)
        Dim clsc As New SqlCommand("", conn)
        clsc.CommandText = "update tb_parcelamento_parametros set usuario_exclusao = @usuario_exclusao, data_exclusao = @data_exclusao WHERE id = " & id

        clsc.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
        clsc.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        clsc.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        clsc.ExecuteNonQuery()
        conn.Close()
    End Sub
End Class
