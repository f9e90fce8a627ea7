''' <summary>
''' Backs the debt-inclusion form FrmInclusao_Divida: it resets and fills the form's fields, combos
''' and item grid, checks codes against tb_contribuinte and tb_tributos, inserts the debt into
''' tb_inclusao_divida and writes payment slip rows into tb_tmp_guias_pagto. All database work goes
''' through the shared connection conn. The command-based methods open it only when it is closed and
''' close it afterwards, while the adapter-based loaders leave that to Fill, which opens a closed
''' connection and closes it again. Checks and inserts return "Erro" on failure and mostly an empty
''' string on success, so callers compare strings. Grid rows are added by AdicionaItem and read by
''' VerificaTributo and SomarValorGrid through the "tributo" and "valor" column names.
''' </summary>
Public Class dbInclusao_Divida

    ''' <summary>
    ''' Removes every row of tb_tmp_guias_pagto owned by the given user. This is the same table
    ''' GerarGuia fills, where it stamps each row with WkCodUsuario as usuario.
    ''' </summary>
    Sub DeletaDados(id_usuario As Integer)
        Dim cm As New SqlClient.SqlCommand("", conn)

        cm.CommandText = "delete from tb_tmp_guias_pagto WHERE usuario = @usuario"
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        cm.Connection = conn

        ' The connection is shared, so it is opened only when closed; an already open connection
        ' is reused and is still closed at the end.
        If conn.State = ConnectionState.Closed Then conn.Open()

        cm.ExecuteNonQuery()

        conn.Close()
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no tb_contribuinte row has this codigo and "" when at least one does.
    ''' Because no return type is declared, the result is an Object holding a String.
    ''' </summary>
    Function BuscaContribuinte(codigo As Integer)

        Dim cm As New SqlClient.SqlCommand("", conn)
        Dim retorno As Integer

        cm.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cm.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cm.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()

        ' ExecuteScalar returns count(*), which is always a single number and never null, so the
        ' implicit conversion to Integer holds.
        retorno = cm.ExecuteScalar

        conn.Close()

        If retorno = 0 Then
            Return ("Erro")
        Else
            Return ("")
        End If

    End Function

    ''' <summary>
    ''' Resets the whole form to a blank entry: it sets today's date and time, clears the text boxes
    ''' and selections, puts "0,00" in both amounts and empties the item grid.
    ''' </summary>
    Sub Limpar()
        FrmInclusao_Divida.TxtData_Inclusao.Value = Now
        FrmInclusao_Divida.TxtContribuinte.Text = ""
        ' A SelectedValue of -1 leaves the bound combo with no selection, as long as no codigo
        ' equals -1.
        FrmInclusao_Divida.CmbContribuinte.SelectedValue = -1
        FrmInclusao_Divida.CmbSistema.SelectedValue = -1
        FrmInclusao_Divida.TxtCadastro.Text = ""
        FrmInclusao_Divida.TxtAno.Text = ""
        FrmInclusao_Divida.TxtMes.SelectedIndex = 0
        FrmInclusao_Divida.TxtParcela.Text = ""
        FrmInclusao_Divida.TxtCodDivida.Text = ""
        FrmInclusao_Divida.TxtCodSubDivida.Text = ""
        ' Assigning Now to a Text property converts the date to a string in the current culture.
        FrmInclusao_Divida.TxtVencimento.Text = Now
        FrmInclusao_Divida.TxtTributo.Text = ""
        ' "0,00" is written with a comma as the decimal separator, so it reads as zero only under
        ' a culture that uses a comma.
        FrmInclusao_Divida.TxtValor.Text = "0,00"
        FrmInclusao_Divida.TxtValorTotal.Text = "0,00"
        FrmInclusao_Divida.TxtObservacao.Text = ""
        FrmInclusao_Divida.TxtNossoNumero.Text = ""
        FrmInclusao_Divida.GridItens.Rows.Clear()

    End Sub
    ''' <summary>
    ''' Works like Limpar but keeps the selected system in CmbSistema and the text in TxtObservacao.
    ''' This lets the user enter another debt for the same system with the same note.
    ''' </summary>
    Sub Limpar1()
        FrmInclusao_Divida.TxtData_Inclusao.Value = Now
        FrmInclusao_Divida.TxtContribuinte.Text = ""
        FrmInclusao_Divida.CmbContribuinte.SelectedValue = -1
        FrmInclusao_Divida.TxtCadastro.Text = ""
        FrmInclusao_Divida.TxtAno.Text = ""
        FrmInclusao_Divida.TxtMes.SelectedIndex = 0
        FrmInclusao_Divida.TxtParcela.Text = ""
        FrmInclusao_Divida.TxtCodDivida.Text = ""
        FrmInclusao_Divida.TxtCodSubDivida.Text = ""
        FrmInclusao_Divida.TxtVencimento.Text = Now
        FrmInclusao_Divida.TxtTributo.Text = ""
        FrmInclusao_Divida.TxtValor.Text = "0,00"
        FrmInclusao_Divida.TxtValorTotal.Text = "0,00"
        FrmInclusao_Divida.TxtNossoNumero.Text = ""
        FrmInclusao_Divida.GridItens.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Reports "Erro" if any grid row already holds this tributo code and "" otherwise. The loop
    ''' does not stop at the first match, so duplicates anywhere in the grid give the same result.
    ''' </summary>
    Function VerificaTributo(Tributo As Integer)
        Dim verifica As String = ""
        For Each row As DataGridViewRow In FrmInclusao_Divida.GridItens.Rows
            ' Cells are read by column name, so the grid must have a column named "tributo".
            If row.Cells("tributo").Value = Tributo Then
                verifica = "Erro"
            End If
        Next

        If verifica = "Erro" Then
            Return ("Erro")
        Else
            Return ("")
        End If
    End Function

    ''' <summary>
    ''' Builds a row with three cells in the order tributo, descricao, valor. These cells are
    ''' positional, so they land in the grid's first three columns, which must be the ones named
    ''' "tributo" and "valor" that VerificaTributo and SomarValorGrid read.
    ''' </summary>
    Sub AdicionaItem(tributo As Integer, descricao As String, valor As Decimal)

        Dim row As New DataGridViewRow

        Dim cell As New DataGridViewTextBoxCell
        cell.Value = tributo
        row.Cells.Add(cell)

        Dim cell1 As New DataGridViewTextBoxCell
        cell1.Value = descricao
        row.Cells.Add(cell1)

        Dim cell2 As New DataGridViewTextBoxCell
        cell2.Value = valor
        row.Cells.Add(cell2)

        FrmInclusao_Divida.GridItens.Rows.Add(row)
        row = Nothing

    End Sub

    ''' <summary>
    ''' Adds up the "valor" cell of every grid row and shows the sum in TxtValorTotal. For example,
    ''' rows of 10.50 and 4.25 give 14.75; an empty grid gives 0.
    ''' </summary>
    Sub SomarValorGrid()
        Dim total As Decimal

        For Each row As DataGridViewRow In FrmInclusao_Divida.GridItens.Rows
            total += row.Cells("valor").Value
        Next

        ' The Decimal is turned into text in the current culture, so the separator follows that
        ' culture.
        FrmInclusao_Divida.TxtValorTotal.Text = total
    End Sub

    Sub AlimentaContribuinte()
        ' Any load error is shown to the user in a message and the combo is left without data.
        Try

            ' Only contributors without an exclusion date are listed, sorted by name. The combo
            ' shows nome and returns codigo as its value.
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)

            Dim ds As New DataSet
            da.Fill(ds)
            FrmInclusao_Divida.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmInclusao_Divida.CmbContribuinte.DisplayMember = "nome"
            FrmInclusao_Divida.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts only the amount back to zero and leaves the chosen tributo in place.
    ''' </summary>
    Sub LimparDadosTributo()
        FrmInclusao_Divida.TxtValor.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Clears the typed tributo code and unselects the tributo combo.
    ''' </summary>
    Sub LimparTributo()
        FrmInclusao_Divida.TxtTributo.Text = ""
        FrmInclusao_Divida.CmbTributo.SelectedValue = -1
    End Sub

    ''' <summary>
    ''' Returns "Erro" unless tb_tributos has a row matching all three of exercicio, sistema and
    ''' tributo, so a code valid in one year or system can fail in another.
    ''' </summary>
    Function BuscaTributo(exercicio As Integer, sistema As Integer, Tributo As Integer)

        Dim cm As New SqlClient.SqlCommand("", conn)
        Dim retorno As Integer

        cm.CommandText = "Select count(*) from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo"
        cm.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cm.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
        cm.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()

        retorno = cm.ExecuteScalar

        conn.Close()

        If retorno = 0 Then
            Return ("Erro")
        Else
            Return ("")
        End If

    End Function


    Sub AlimentaSistema()
        Try

            ' In SQL Server, a cast to varchar(max) keeps the whole description in the combo text.
            ' The combo shows "codigo - descricao" but its value is codigo alone.
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12  " & _
                                                   " FROM tb_sistemas order by codigo", conn)

            Dim ds As New DataSet
            da.Fill(ds)
            FrmInclusao_Divida.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmInclusao_Divida.CmbSistema.DisplayMember = "coluna12"
            FrmInclusao_Divida.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the tributo combo with only the tributos of the given year and system, sorted by
    ''' description. Each item shows "tributo - descricao" and its value is the tributo code.
    ''' </summary>
    Sub AlimentaTributo(exercicio As Integer, sistema As Integer)
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  tributo,(cast(tributo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12  " & _
            " FROM tb_tributos where exercicio = @exercicio and  sistema = @sistema order by descricao", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema

            Dim ds As New DataSet
            da.Fill(ds)
            FrmInclusao_Divida.CmbTributo.DataSource = ds.Tables(0).DefaultView
            FrmInclusao_Divida.CmbTributo.DisplayMember = "coluna12"
            FrmInclusao_Divida.CmbTributo.ValueMember = "tributo"
            ' After the new binding the combo would preselect its first item. Setting -1 leaves it
            ' empty until the user picks one.
            FrmInclusao_Divida.CmbTributo.SelectedValue = -1
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one debt row into tb_inclusao_divida and returns "" on success. On any failure,
    ''' including a failed open, it returns "Erro" and the exception message is dropped.
    ''' </summary>
    Function Gravar(data As Date, hora As String, usuario As String, data_inclusao As Date, contribuinte As Integer, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, observacao As String)
        Dim cm As New SqlClient.SqlCommand("", conn)

        Try

            cm.CommandText = "INSERT INTO tb_inclusao_divida(data,hora,usuario,data_inclusao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,observacao) VALUES (@data,@hora,@usuario,@data_inclusao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@observacao)"

            cm.Parameters.Add("@data", SqlDbType.Date).Value = data
            cm.Parameters.Add("@hora", SqlDbType.VarChar, 10).Value = hora
            cm.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
            cm.Parameters.Add("@data_inclusao", SqlDbType.Date).Value = data_inclusao
            cm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            ' seqsistema arrives as a Double and is sent as BigInt, so it is converted to a whole
            ' number when the command runs.
            cm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            ' With no size given, the parameter size is taken from the observacao value itself.
            cm.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao


            If conn.State = ConnectionState.Closed Then conn.Open()

            cm.ExecuteNonQuery()
            conn.Close()

            Return ("")

        Catch ex As Exception
            ' The connection is closed here as well, so the shared conn is not left open after a
            ' failed insert.
            conn.Close()
            Return ("Erro")
        End Try

    End Function
    ''' <summary>
    ''' Finds the contributor that owns a record in the register selected by sistema. System 2 reads
    ''' tb_cadastro_iptu for the year in WkExercicio, systems 3 and 4 read tb_cadastro_fiscal, and
    ''' every other system reads tb_cadastro_financeiro by sistema and seqsistema.
    ''' </summary>
    Function BuscaContribuinteCadastro(sistema As Integer, seqsistema As Double)
        Dim contribuinte As Integer = 0

        Dim ds As New DataSet
        Dim linha As DataRow

        Dim da As SqlClient.SqlDataAdapter
        Dim endereco_localizacao_geral As String = ""

        If sistema = 2 Then
            da = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            If sistema = 3 Or sistema = 4 Then
                da = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_fiscal where cadastro = @cadastro", conn)
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
            Else
                da = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            End If
        End If

        ' Only the first matching row is used. When nothing matches, the function returns 0, which
        ' callers can treat as "not found".
        da.Fill(ds)

        If ds.Tables(0).Rows.Count > 0 Then
            linha = ds.Tables(0).Rows(0)

            ' The value is read as text and converted back to Integer on assignment. For example,
            ' "1532" becomes 1532.
            contribuinte = linha.Item("contribuinte").ToString
        End If

        Return (contribuinte)

    End Function

    ''' <summary>
    ''' Builds one payment slip row in tb_tmp_guias_pagto and returns its new Integer id, or "Erro"
    ''' if any step fails. First it looks up a location text for the register behind sistema and
    ''' seqsistema, then it inserts the slip for the current user, WkCodUsuario.
    ''' </summary>
    Function GerarGuia(contribuinte As String, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, vencimento As Date, nossonumero As Double)
        Dim valor_correcao As Decimal = 0
        Dim valor_multa As Decimal = 0
        Dim valor_juros As Decimal = 0
        Dim valor_sugerido As Decimal = 0

        Dim endereco_localizacao As String = ""
        Dim id As Integer = 0

        ' The id is taken from a new Guid's hash, masked to a non-negative Integer, so ids from
        ' quick successive calls or from different users are not expected to repeat.
        id = Guid.NewGuid().GetHashCode() And Integer.MaxValue

        Try
            endereco_localizacao = ""
            ' Assigning each parameter to itself leaves it unchanged. Of this block, only
            ' valor_sugerido changes, taking the debt value, while correction, fine and interest
            ' stay 0.
            contribuinte = contribuinte
            sistema = sistema
            seqsistema = seqsistema
            ano = ano
            mes = mes
            parcela = parcela
            cddivida = cddivida
            cdsubdivida = cdsubdivida
            valor = valor
            vencimento = vencimento
            valor_correcao = 0
            valor_multa = 0
            valor_juros = 0
            valor_sugerido = valor
            nossonumero = nossonumero

            ' For system 2 the address comes from the IPTU record of year WkExercicio, joined to
            ' tb_logradouro for the street name. An example result is "12-Main St, N.º 40
            ' Bairro: Centro  Quadra: 3  Lote: 7".
            If sistema = 2 Then
                Dim ds2 As New DataSet
                Dim linha2 As DataRow
                Dim da2 As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                da2.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                da2.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                da2.Fill(ds2)

                ' The inner join yields no row when the street code has no tb_logradouro entry,
                ' and then the location stays an empty string.
                If ds2.Tables(0).Rows.Count > 0 Then
                    linha2 = ds2.Tables(0).Rows(0)
                    endereco_localizacao = linha2.Item("codigo_logradouro").ToString & "-" & linha2.Item("nome").ToString & ", N.º " & linha2.Item("numero").ToString & "   Bairro: " & linha2.Item("bairro").ToString & "  Quadra: " & linha2.Item("quadra").ToString & "  Lote: " & linha2.Item("lote_inscricao").ToString
                End If

                ds2 = Nothing
                linha2 = Nothing
                da2 = Nothing

            End If

            ' Systems 3 and 4 share the tb_cadastro_fiscal lookup, which has no year filter and no
            ' block or lot part.
            If sistema = 3 Or sistema = 4 Then
                Dim ds As New DataSet
                Dim linha As DataRow
                Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", conn)
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                da.Fill(ds)

                If ds.Tables(0).Rows.Count > 0 Then
                    linha = ds.Tables(0).Rows(0)
                    endereco_localizacao = linha.Item("logradouro").ToString & "-" & linha.Item("nome").ToString & ", N.º " & linha.Item("numero").ToString & "   Bairro: " & linha.Item("bairro").ToString
                End If

                ds = Nothing
                linha = Nothing
                da = Nothing

            End If

            ' System 5 uses the property name and location from tb_cadastro_estrada. Any system
            ' other than 2, 3, 4 or 5 gets an empty location.
            If sistema = 5 Then
                Dim ds As New DataSet
                Dim linha As DataRow
                Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", conn)
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                da.Fill(ds)

                If ds.Tables(0).Rows.Count > 0 Then
                    linha = ds.Tables(0).Rows(0)
                    endereco_localizacao = linha.Item("nome_propriedade").ToString & "-" & linha.Item("localizacao").ToString
                End If

                ds = Nothing
                linha = Nothing
                da = Nothing
            End If

            Dim cm As New SqlClient.SqlCommand("", conn)

            cm.CommandText = "INSERT INTO tb_tmp_guias_pagto(id,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_correcao,valor_multa,valor_juros,valor_sugerido,endereco_localizacao,usuario,nossonumero) VALUES (@id,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@valor_correcao,@valor_multa,@valor_juros,@valor_sugerido,@endereco_localizacao,@usuario,@nossonumero)"

            cm.Parameters.Add("@id", SqlDbType.Int).Value = id
            ' contribuinte is a String here and is converted to Int when the command runs.
            ' Non-numeric text raises an error, which the Catch turns into "Erro".
            cm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cm.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cm.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valor_juros
            cm.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valor_multa
            cm.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valor_correcao
            cm.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
            ' The location is sent as VarChar(255), the size declared for this parameter.
            cm.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = endereco_localizacao
            ' The row belongs to WkCodUsuario, which is the key DeletaDados uses to remove that
            ' user's rows.
            cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cm.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero

            If conn.State = ConnectionState.Closed Then conn.Open()

            cm.ExecuteNonQuery()
            conn.Close()
            cm = Nothing

            ' On success the caller gets an Integer id, but on failure it gets the String "Erro".
            ' Callers must check which one came back before using it as an id.
            Return (id)

        Catch ex As Exception
            conn.Close()
            Return ("Erro")
        End Try
    End Function

End Class
