Imports System.Data.SqlClient

''' <summary>
''' Holds no state of its own and reads and writes the shared conn, WkExercicio and FrmTributos. The
''' Alimenta methods bind the entry form's combo boxes, the Move methods pick a key and hand it to
''' Carregar, and Gravar and DeletaRegistro write tb_tributos by the composite key exercicio,
''' sistema, tributo.
''' </summary>
Public Class dbTributos

    ''' <summary>
    ''' Loads the lowest (sistema, tributo) of the year in WkExercicio into the form. All of that
    ''' year's rows are fetched and only the first is used.
    ''' </summary>
    Sub MovePrimeiro()
        Try
            Call limpar()
            Dim ds As DataSet = New DataSet
            ' The year comes from WkExercicio rather than a parameter, so this always opens the
            ' working year, whatever year the form shows.
            Dim da As New SqlDataAdapter("Select * from tb_tributos where exercicio = " & WkExercicio & " order by exercicio,sistema,tributo", conn)
            da.Fill(ds)
            ' With no rows for the year, Rows(0) raises an exception, which the Catch passes on to
            ' the caller after limpar has already reset the form.
            Dim row As DataRow = ds.Tables(0).Rows(0)
            ' The key is read back from the row and passed to Carregar, which queries the row
            ' again and fills every field.
            Call Carregar(row.Item("exercicio").ToString, row.Item("sistema").ToString, row.Item("tributo").ToString)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Moves to the record after the given key within the same year, in the order sistema then
    ''' tributo.
    ''' </summary>
    Sub moveproximo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer)
        Try
            Call limpar()
            Dim ds As DataSet = New DataSet
            ' Keyset step: the next key is the smallest pair greater than (sistema, tributo). For
            ' current (2, 7) with rows (2, 9) and (3, 1), (2, 9) wins because sistema matches and
            ' 9 > 7. With no (2, >7) row, (3, 1) is picked as the first row with a higher sistema.
            Dim da As New SqlDataAdapter("select top 1 * from tb_tributos where exercicio = " & exercicio & " and (sistema > " & sistema & " or (sistema = " & sistema & " and tributo > " & tributo & ")) order by exercicio,sistema,tributo", conn)

            da.Fill(ds)
            ' Past the last record the table is empty, Rows(0) raises, and the empty Catch leaves
            ' the form as limpar left it, with no error reaching the caller.
            Dim row As DataRow = ds.Tables(0).Rows(0)
            Call Carregar(row.Item("exercicio").ToString, row.Item("sistema").ToString, row.Item("tributo").ToString)
        Catch ex As IndexOutOfRangeException
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of moveproximo: it keeps keys below the current one and sorts them descending, so TOP
    ''' 1 is the nearest lower key.
    ''' </summary>
    Sub moveanterior(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer)
        Try
            Call limpar()
            Dim ds As DataSet = New DataSet
            ' For current (3, 1) with rows (2, 9) and (2, 4), descending order puts (2, 9) first.
            ' At the first record nothing qualifies and the form stays cleared, as in moveproximo.
            Dim da As New SqlDataAdapter("select top 1 * from tb_tributos where exercicio = " & exercicio & " and (sistema < " & sistema & " or (sistema = " & sistema & " and tributo < " & tributo & ")) order by exercicio desc,sistema desc,tributo desc", conn)

            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            Call Carregar(row.Item("exercicio").ToString, row.Item("sistema").ToString, row.Item("tributo").ToString)
        Catch ex As IndexOutOfRangeException
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as MovePrimeiro with the sort reversed, so Rows(0) is the highest (sistema,
    ''' tributo) of WkExercicio. An empty year raises out of this method.
    ''' </summary>
    Sub MoveUltimo()
        Try
            Call limpar()
            Dim ds As DataSet = New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_tributos where exercicio = " & WkExercicio & " order by exercicio desc,sistema desc,tributo desc", conn)
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            Call Carregar(row.Item("exercicio").ToString, row.Item("sistema").ToString, row.Item("tributo").ToString)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns how many rows carry this key, 0 or 1 under a unique key. With no declared return
    ''' type the Integer comes back as Object.
    ''' </summary>
    Function VerificaChave(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer)
        Dim comm As New SqlCommand("", conn)
        comm.CommandText = "Select count(*) from tb_tributos WHERE exercicio = " & exercicio & " and tributo = " & tributo & " and sistema= " & sistema
        comm.Connection = conn
        ' The connection is opened only if closed and is closed after the scalar read, the same
        ' open and close pattern the other command methods use.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim contrec As Integer = CInt(comm.ExecuteScalar())
        conn.Close()
        Return contrec
    End Function

    ''' <summary>
    ''' Removes the row with this exact key. A key with no row deletes nothing and raises no error.
    ''' </summary>
    Sub DeletaRegistro(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer)
        Dim comm As New SqlCommand("", conn)
        comm.CommandText = "delete from tb_tributos WHERE exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & tributo
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Saves one tax row: it inserts when the key is new and updates every non-key column when it
    ''' exists. The caller supplies the full record, so fields left out are overwritten too.
    ''' </summary>
    Sub Gravar(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer, ByVal descricao As String, ByVal plano As Integer, ByVal valor As Decimal, _
               ByVal lei As String, ByVal correcao As Integer, ByVal multa As Integer, ByVal juros As Integer, ByVal correcao_div As Integer, ByVal multa_div As Integer, _
               ByVal juros_div As Integer, ByVal dividaativa As Integer, ByVal honorario As Integer, ByVal tipo_arrecadacao As Integer)
        Dim comm As New SqlCommand("", conn)
        ' The existence check and the write run as two separate executions, with the connection
        ' closed between them.
        comm.CommandText = "Select count(*) from tb_tributos WHERE exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & tributo
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim contrec As Integer = CInt(comm.ExecuteScalar())
        conn.Close()
        ' The same SqlCommand is reused for the write. Only its text changes here, and the
        ' parameters are added after this branch.
        If contrec = 0 Then
            ' VALUES without a column list fills columns by position. The sixteen parameters must
            ' stay in tb_tributos column order, and a new column in the table would make this
            ' insert fail.
            comm.CommandText = "INSERT INTO tb_tributos VALUES (@exercicio,@sistema,@tributo,@descricao,@plano,@valor,@lei,@correcao,@multa,@juros,@correcao_div,@multa_div,@juros_div,@dividaativa,@honorario,@id_tipo_arrecadacao)"
            ' Key parameters exist only on the insert path. The UPDATE below puts the key into its
            ' WHERE text instead, and the command rejects neither form.
            comm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            comm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comm.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        Else
            ' The key columns are never in the SET list, so a save can never move a record to
            ' another year, system or tax code.
            comm.CommandText = "UPDATE tb_tributos SET descricao=@descricao,plano = @plano,valor=@valor,lei=@lei,correcao=@correcao,multa=@multa,juros=@juros,correcao_div=@correcao_div,multa_div=@multa_div,juros_div=@juros_div,dividaativa=@dividaativa,honorario=@honorario,id_tipo_arrecadacao=@id_tipo_arrecadacao WHERE exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & tributo
        End If
        ' The parameters shared by both statements are added after the branch, so each statement
        ' sees exactly the names it uses. descricao is sent as VarChar(150).
        comm.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        comm.Parameters.Add("@plano", SqlDbType.Int).Value = plano
        comm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        comm.Parameters.Add("@lei", SqlDbType.VarChar).Value = lei
        comm.Parameters.Add("@correcao", SqlDbType.Int).Value = correcao
        comm.Parameters.Add("@multa", SqlDbType.Int).Value = multa
        comm.Parameters.Add("@juros", SqlDbType.Int).Value = juros
        comm.Parameters.Add("@correcao_div", SqlDbType.Int).Value = correcao_div
        comm.Parameters.Add("@multa_div", SqlDbType.Int).Value = multa_div
        comm.Parameters.Add("@juros_div", SqlDbType.Int).Value = juros_div
        comm.Parameters.Add("@dividaativa", SqlDbType.Int).Value = dividaativa
        comm.Parameters.Add("@honorario", SqlDbType.Int).Value = honorario
        comm.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = tipo_arrecadacao
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Fills the form from the one row with this key, using a parameterized query. It does not
    ''' catch errors, so a missing key raises out of Rows(0) below to the caller.
    ''' </summary>
    Sub Carregar(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer)
        ' Clearing first matters because most combo assignments below have no Else: a NULL column
        ' keeps the -1 selection that limpar set rather than the previous record's value.
        Call limpar()
        Dim ds As DataSet = New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        da.Fill(ds)
        ' Only the first row is used, since the three-part key is expected to match a single row.
        Dim row As DataRow = ds.Tables(0).Rows(0)

        FrmTributos.TxtExercicio.Text = row.Item("exercicio").ToString
        ' SelectedValue can select an item only after AlimentaSistema has bound the list. The
        ' other combos below likewise depend on their Alimenta call running earlier.
        FrmTributos.CmbSistema.SelectedValue = CInt(Val(row.Item("sistema").ToString))
        FrmTributos.TxtTributo.Text = row.Item("tributo").ToString
        If Not IsDBNull(row.Item("descricao").ToString) Then
            FrmTributos.TxtDescricao.Text = row.Item("descricao").ToString
        Else
            FrmTributos.TxtDescricao.Text = ""
        End If
        If Not IsDBNull(row.Item("plano")) Then
            FrmTributos.CmbPlano.SelectedValue = CInt(row.Item("plano"))
        End If
        FrmTributos.TxtValor.Text = row.Item("valor").ToString
        If Not IsDBNull(row.Item("lei").ToString) Then
            FrmTributos.TxtLei.Text = row.Item("lei").ToString
        Else
            FrmTributos.TxtLei.Text = ""
        End If
        If Not IsDBNull(row.Item("correcao")) Then
            FrmTributos.CmbCorrecao.SelectedValue = CInt(row.Item("correcao"))
        End If
        If Not IsDBNull(row.Item("multa")) Then
            FrmTributos.CmbMulta.SelectedValue = CInt(row.Item("multa"))
        End If
        If Not IsDBNull(row.Item("juros")) Then
            FrmTributos.CmbJuros.SelectedValue = CInt(row.Item("juros"))
        End If
        If Not IsDBNull(row.Item("correcao_Div")) Then
            FrmTributos.CmbCorrecao_Div.SelectedValue = CInt(row.Item("correcao_Div"))
        End If
        If Not IsDBNull(row.Item("multa_Div")) Then
            FrmTributos.CmbMulta_Div.SelectedValue = CInt(row.Item("multa_Div"))
        End If
        If Not IsDBNull(row.Item("juros_Div")) Then
            FrmTributos.CmbJuros_Div.SelectedValue = CInt(row.Item("juros_Div"))
        End If

        If Not IsDBNull(row.Item("dividaativa")) Then
            FrmTributos.CmbDividaAtiva.SelectedValue = CInt(row.Item("dividaativa"))
        End If

        ' Honorario and the collection type are set to -1 explicitly on NULL, on top of the reset
        ' already done by limpar.
        If Not IsDBNull(row.Item("honorario")) Then
            FrmTributos.CmbHonorario.SelectedValue = CInt(row.Item("honorario"))
        Else
            FrmTributos.CmbHonorario.SelectedValue = -1
        End If
        ' CmbArrecadacao lists only active types, so an id saved while its type was active may
        ' find no matching item here.
        If Not IsDBNull(row.Item("id_tipo_arrecadacao")) Then
            FrmTributos.CmbArrecadacao.SelectedValue = CInt(row.Item("id_tipo_arrecadacao"))
        Else
            FrmTributos.CmbArrecadacao.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Resets every entry control: texts become empty, combos lose their selection, and the year
    ''' returns to WkExercicio.
    ''' </summary>
    Public Sub limpar()
        FrmTributos.TxtExercicio.Text = WkExercicio
        FrmTributos.CmbSistema.SelectedIndex = -1
        FrmTributos.CmbArrecadacao.SelectedIndex = -1
        FrmTributos.TxtTributo.Text = ""
        FrmTributos.TxtDescricao.Text = ""
        FrmTributos.CmbPlano.SelectedIndex = -1
        ' The default amount is written with a comma decimal separator, the form in which TxtValor
        ' displays values.
        FrmTributos.TxtValor.Text = "0,00"
        FrmTributos.TxtLei.Text = ""
        FrmTributos.CmbCorrecao.SelectedIndex = -1
        FrmTributos.CmbMulta.SelectedIndex = -1
        FrmTributos.CmbJuros.SelectedIndex = -1
        FrmTributos.CmbCorrecao_Div.SelectedIndex = -1
        FrmTributos.CmbMulta_Div.SelectedIndex = -1
        FrmTributos.CmbJuros_Div.SelectedIndex = -1
        FrmTributos.CmbDividaAtiva.SelectedIndex = -1
        FrmTributos.CmbHonorario.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Binds the search grid to one year (parametro). An empty parametro1 lists every tax in key
    ''' order, and any other text filters descricao by substring, ordered by descricao.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As Integer, ByVal parametro1 As String)
        Try
            Dim ds As DataSet = New DataSet
            Dim selectstr As String
            If parametro1 = "" Then
                selectstr = "SELECT * FROM tb_tributos WHERE exercicio = " & parametro & " ORDER BY sistema,tributo"
            Else
                ' In this branch only the search text goes through a parameter, which is added
                ' below when parametro1 is not empty.
                selectstr = "SELECT * FROM tb_tributos WHERE exercicio = " & parametro & " and descricao LIKE @nome ORDER BY descricao"
            End If
            Dim comm As New SqlCommand(selectstr, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If Not parametro1 = "" Then
                    ' The text is wrapped in % on both sides, so "tax" matches any description
                    ' containing it, wherever it appears.
                    comm.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro1 & "%"
                End If
                Dim dataadapter As New SqlDataAdapter(comm)
                ' Constraint checks are turned off before Fill, so the rows are loaded without
                ' DataSet constraint enforcement.
                ds.EnforceConstraints = False
                dataadapter.Fill(ds)
            Catch OleDbEx As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & OleDbEx.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comm.Dispose()
            End Try
            ' Binding happens after the inner Try, even when Fill failed. The DataSet then has no
            ' table, Tables(0) raises, and the outer Catch stops the method before the widths are
            ' set.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString()
            ' SELECT * returns the table's own column order: its identity id, then exercicio, sistema,
            ' tributo as the positional INSERT in Gravar shows; these narrow widths fit the first three.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 55
            grid.Columns(2).Width = 55
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Lists collection types joined to their bank, shown as "banco - descricao - tipo" and stored
    ''' by tb_tipo_arrecadacao.id.
    ''' </summary>
    Sub AlimentaTipoArrecadacao()
        Try
            ' A type appears only when inativo is NULL or 'N'. Any other value hides it from new
            ' selections.
            Dim da As New SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id where tb_tipo_arrecadacao.inativo is null or tb_tipo_arrecadacao.inativo = 'N' order by tb_cadbanc.descricao", conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmTributos.CmbArrecadacao.DataSource = ds.Tables(0).DefaultView
            FrmTributos.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmTributos.CmbArrecadacao.ValueMember = "id"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the systems combo to codigo and shows "codigo - descricao". Carregar then matches the
    ''' row's sistema against codigo.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            ' CAST to varchar(max) keeps the whole description in the display text.
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmTributos.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmTributos.CmbSistema.DisplayMember = "coluna12"
            FrmTributos.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the plan combo to the local chart entries of the given year. Each is joined to its
    ''' chart-of-accounts line of the same year and shown as "codigo - descricao". A failed query
    ''' is shown here once; the account lists after it run the same query and stay quiet.
    ''' </summary>
    Sub AlimentaPlanos(ByVal exercicio As Integer)
        Try
            ' The join requires both id and exercicio to match, so an entry whose chart line
            ' belongs to another year is left out.
            Dim da As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio, conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmTributos.CmbPlano.DataSource = ds.Tables(0).DefaultView
            FrmTributos.CmbPlano.DisplayMember = "descri"
            ' The value is tb_planolocal.id rather than id_planodecontas, so Gravar stores the
            ' local entry's id in plano.
            FrmTributos.CmbPlano.ValueMember = "id"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same account list and value as AlimentaPlanos, bound to CmbHonorario. Each call builds its
    ''' own DataSet, so the combos do not share a binding position and choosing in one does not move
    ''' the others.
    ''' </summary>
    Sub AlimentaHonorario(ByVal exercicio As Integer)
        Try
            Dim da As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio, conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmTributos.CmbHonorario.DataSource = ds.Tables(0).DefaultView
            FrmTributos.CmbHonorario.DisplayMember = "descri"
            FrmTributos.CmbHonorario.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same account list, bound to the correction combo. Its selected id becomes the correcao value
    ''' that Gravar saves.
    ''' </summary>
    Sub AlimentaCorrecao(ByVal exercicio As Integer)
        Try
            Dim da As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio, conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmTributos.CmbCorrecao.DataSource = ds.Tables(0).DefaultView
            FrmTributos.CmbCorrecao.DisplayMember = "descri"
            FrmTributos.CmbCorrecao.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same account list, bound to the fine combo whose id Gravar saves as multa.
    ''' </summary>
    Sub AlimentaMulta(ByVal exercicio As Integer)
        Try
            Dim da As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio, conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmTributos.CmbMulta.DataSource = ds.Tables(0).DefaultView
            FrmTributos.CmbMulta.DisplayMember = "descri"
            FrmTributos.CmbMulta.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same account list, bound to the interest combo whose id Gravar saves as juros.
    ''' </summary>
    Sub AlimentaJuros(ByVal exercicio As Integer)
        Try
            Dim da As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio, conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmTributos.CmbJuros.DataSource = ds.Tables(0).DefaultView
            FrmTributos.CmbJuros.DisplayMember = "descri"
            FrmTributos.CmbJuros.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same account list for the fine on active debt, saved by Gravar as multa_div.
    ''' </summary>
    Sub AlimentaMultaDiv(ByVal exercicio As Integer)
        Try
            Dim da As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio, conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmTributos.CmbMulta_Div.DataSource = ds.Tables(0).DefaultView
            FrmTributos.CmbMulta_Div.DisplayMember = "descri"
            FrmTributos.CmbMulta_Div.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same account list for interest on active debt, saved by Gravar as juros_div.
    ''' </summary>
    Sub AlimentaJurosDiv(ByVal exercicio As Integer)
        Try
            Dim da As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio, conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmTributos.CmbJuros_Div.DataSource = ds.Tables(0).DefaultView
            FrmTributos.CmbJuros_Div.DisplayMember = "descri"
            FrmTributos.CmbJuros_Div.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same account list for correction on active debt, saved by Gravar as correcao_div.
    ''' </summary>
    Sub AlimentaCorrecaoDiv(ByVal exercicio As Integer)
        Try
            Dim da As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio, conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmTributos.CmbCorrecao_Div.DataSource = ds.Tables(0).DefaultView
            FrmTributos.CmbCorrecao_Div.DisplayMember = "descri"
            FrmTributos.CmbCorrecao_Div.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same account list for the active-debt account, saved by Gravar as dividaativa. Like the
    ''' others, it must run before Carregar so that the stored id can be selected.
    ''' </summary>
    Sub AlimentaDividaAtiva(ByVal exercicio As Integer)
        Try
            Dim da As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio, conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmTributos.CmbDividaAtiva.DataSource = ds.Tables(0).DefaultView
            FrmTributos.CmbDividaAtiva.DisplayMember = "descri"
            FrmTributos.CmbDividaAtiva.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub
End Class
