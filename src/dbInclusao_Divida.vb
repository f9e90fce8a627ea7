Public Class dbInclusao_Divida
    ''' <summary>
    ''' Deletes every temporary payment-slip row for the given user from tb_tmp_guias_pagto.
    ''' GerarGuia fills the same table and tags each row with WkCodUsuario in the usuario column.
    ''' The shared conn is opened only if it is closed, and it is closed after the delete, so a
    ''' caller that had it open finds it closed on return.
    ''' </summary>
    Public Sub DeletaDados(ByVal id_usuario As Integer)
        Dim cmd01 As New SqlClient.SqlCommand("", conn)
        cmd01.CommandText = "delete from tb_tmp_guias_pagto WHERE usuario = @usuario"
        cmd01.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        cmd01.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd01.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Counts taxpayers with this code and returns the string "Erro" when there are none, otherwise
    ''' an empty string, so callers test the text rather than a Boolean. With no As clause, the
    ''' function's declared result type is Object.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' count(*) always yields a number, never a null row, so zero is the only not-found case;
        ' ExecuteScalar's Object result is converted to Integer here.
        Dim n As Integer = cmd.ExecuteScalar
        conn.Close()
        If n = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Resets the whole debt-entry form. The inclusion and due dates become the current moment,
    ''' text boxes become empty, and money boxes become "0,00" with a comma decimal separator. The
    ''' month list goes to its first entry, the taxpayer and system lists get -1 as SelectedValue,
    ''' and the item grid loses all rows.
    ''' </summary>
    Public Sub Limpar()
        FrmInclusao_Divida.TxtData_Inclusao.Value = Now
        FrmInclusao_Divida.TxtContribuinte.Text = ""
        FrmInclusao_Divida.CmbContribuinte.SelectedValue = -1
        FrmInclusao_Divida.CmbSistema.SelectedValue = -1
        FrmInclusao_Divida.TxtCadastro.Text = ""
        FrmInclusao_Divida.TxtAno.Text = ""
        FrmInclusao_Divida.TxtMes.SelectedIndex = 0
        FrmInclusao_Divida.TxtParcela.Text = ""
        FrmInclusao_Divida.TxtCodDivida.Text = ""
        FrmInclusao_Divida.TxtCodSubDivida.Text = ""
        ' Assigning today's date to Text converts it to a string in the current culture's
        ' format, unlike TxtData_Inclusao, which takes the Date value directly.
        FrmInclusao_Divida.TxtVencimento.Text = Now.Date
        FrmInclusao_Divida.TxtTributo.Text = ""
        FrmInclusao_Divida.TxtValor.Text = "0,00"
        FrmInclusao_Divida.TxtValorTotal.Text = "0,00"
        FrmInclusao_Divida.TxtObservacao.Text = ""
        FrmInclusao_Divida.TxtNossoNumero.Text = ""
        FrmInclusao_Divida.GridItens.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Same reset as Limpar, except that CmbSistema's selection and TxtObservacao are left
    ''' untouched, so they carry over to the next entry.
    ''' </summary>
    Public Sub Limpar1()
        FrmInclusao_Divida.TxtData_Inclusao.Value = Now
        FrmInclusao_Divida.TxtContribuinte.Text = ""
        FrmInclusao_Divida.CmbContribuinte.SelectedValue = -1
        FrmInclusao_Divida.TxtCadastro.Text = ""
        FrmInclusao_Divida.TxtAno.Text = ""
        FrmInclusao_Divida.TxtMes.SelectedIndex = 0
        FrmInclusao_Divida.TxtParcela.Text = ""
        FrmInclusao_Divida.TxtCodDivida.Text = ""
        FrmInclusao_Divida.TxtCodSubDivida.Text = ""
        FrmInclusao_Divida.TxtVencimento.Text = Now.Date
        FrmInclusao_Divida.TxtTributo.Text = ""
        FrmInclusao_Divida.TxtValor.Text = "0,00"
        FrmInclusao_Divida.TxtValorTotal.Text = "0,00"
        FrmInclusao_Divida.TxtNossoNumero.Text = ""
        FrmInclusao_Divida.GridItens.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Reports "Erro" when any grid row already holds this tax code and "" otherwise, letting a
    ''' caller refuse duplicate items; an empty grid always gives "". The loop keeps scanning after
    ''' a match, but one match is enough to set the result.
    ''' </summary>
    Public Function VerificaTributo(ByVal Tributo As Integer)
        Dim acumula As String = ""
        For Each row As DataGridViewRow In FrmInclusao_Divida.GridItens.Rows
            ' The cell was filled by AdicionaItem with an Integer, and the comparison with Tributo
            ' is made late-bound on the cell's Object value.
            If row.Cells("tributo").Value = Tributo Then
                acumula = "Erro"
            End If
        Next
        If acumula = "Erro" Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Builds a grid row from three text cells in the order tax code, description, value. Cells are
    ''' positional, so this order must match the grid's column order. VerificaTributo and
    ''' SomarValorGrid read the first and third columns by the names "tributo" and "valor".
    ''' </summary>
    Public Sub AdicionaItem(ByVal tributo As Integer, ByVal descricao As String, ByVal valor As Decimal)
        Dim row As New DataGridViewRow()
        Dim cell1 As DataGridViewCell = New DataGridViewTextBoxCell()
        cell1.Value = tributo
        row.Cells.Add(cell1)
        Dim cell2 As DataGridViewCell = New DataGridViewTextBoxCell()
        cell2.Value = descricao
        row.Cells.Add(cell2)
        Dim cell3 As DataGridViewCell = New DataGridViewTextBoxCell()
        cell3.Value = valor
        row.Cells.Add(cell3)
        FrmInclusao_Divida.GridItens.Rows.Add(row)
        ' Clearing the local variable only drops this reference; the grid keeps the row it was
        ' given.
        row = Nothing
    End Sub
    ''' <summary>
    ''' Adds the "valor" cell of every grid row into Total, which starts at zero, so an empty grid
    ''' shows 0. For example, items of 10.50 and 4.25 total 14.75. The Decimal is turned into text
    ''' with the current culture's formatting, not the fixed "0,00" pattern Limpar uses.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim Total As Decimal
        For Each row As DataGridViewRow In FrmInclusao_Divida.GridItens.Rows
            Total = Total + row.Cells("valor").Value
        Next
        FrmInclusao_Divida.TxtValorTotal.Text = Total
    End Sub
    ''' <summary>
    ''' Fills CmbContribuinte with taxpayers whose dt_exclusao is null, sorted by name, showing nome
    ''' and holding codigo as the value. DataAdapter.Fill opens conn itself when it is closed and
    ''' restores that state afterward. Any exception is shown and leaves the list as it was.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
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
    ''' Resets only the value box, leaving the chosen tax and the grid as they are.
    ''' </summary>
    Public Sub LimparDadosTributo()
        FrmInclusao_Divida.TxtValor.Text = "0,00"
    End Sub
    ''' <summary>
    ''' Clears both the typed tax code and the tax list selection, which AlimentaTributo also sets
    ''' to -1 after reloading.
    ''' </summary>
    Public Sub LimparTributo()
        FrmInclusao_Divida.TxtTributo.Text = ""
        FrmInclusao_Divida.CmbTributo.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Same count-and-"Erro" pattern as BuscaContribuinte, but a tax exists only when exercicio,
    ''' sistema and tributo all match one row. A tributo registered under one exercicio therefore
    ''' returns "Erro" when asked for under another.
    ''' </summary>
    Public Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim n As Integer = cmd.ExecuteScalar
        conn.Close()
        If n = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Loads all systems ordered by code into CmbSistema. The displayed text coluna12 is built in
    ''' SQL as code, " - ", description; for example, code 2 with description "ABC" shows "2 - ABC".
    ''' In SQL Server, a cast to varchar(max) keeps the whole description.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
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
    ''' Fills the tax list only with taxes of the given exercicio and sistema, so the list holds
    ''' just the pair from the last call. The display text starts with the code, but rows are sorted
    ''' by description. The list ends with -1 as SelectedValue.
    ''' </summary>
    Public Sub AlimentaTributo(exercicio As Integer, ByVal sistema As Integer)
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  tributo,(cast(tributo as varchar) + ' - ' +  cast(descricao as varchar)) as coluna12   FROM tb_tributos where exercicio = @exercicio and  sistema = @sistema order by descricao", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Dim ds As New DataSet
            da.Fill(ds)
            FrmInclusao_Divida.CmbTributo.DataSource = ds.Tables(0).DefaultView
            FrmInclusao_Divida.CmbTributo.DisplayMember = "coluna12"
            FrmInclusao_Divida.CmbTributo.ValueMember = "tributo"
            FrmInclusao_Divida.CmbTributo.SelectedValue = -1
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts one debt row into tb_inclusao_divida with every value passed as a typed parameter.
    ''' It returns "" on success and "Erro" on any exception, whether from opening the connection,
    ''' converting a parameter or a database constraint. Here usuario is sent as text of up to 25
    ''' characters, while GerarGuia sends its user as an Int.
    ''' </summary>
    Public Function Gravar(ByVal data As Date, ByVal hora As String, ByVal usuario As String, ByVal data_inclusao As Date, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal observacao As String)
        Dim cmd2 As New SqlClient.SqlCommand("", conn)
        Try
            cmd2.CommandText = "INSERT INTO tb_inclusao_divida(data,hora,usuario,data_inclusao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,observacao) VALUES (@data,@hora,@usuario,@data_inclusao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@observacao)"
            cmd2.Parameters.Add("@data", SqlDbType.Date).Value = data
            cmd2.Parameters.Add("@hora", SqlDbType.VarChar, 10).Value = hora
            cmd2.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
            cmd2.Parameters.Add("@data_inclusao", SqlDbType.Date).Value = data_inclusao
            cmd2.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            ' seqsistema arrives as a Double and is sent as BigInt, so the provider converts it to
            ' a 64-bit integer when the command runs.
            cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd2.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd2.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd2.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Chooses the register table from sistema. For 2 it reads tb_cadastro_iptu filtered by
    ''' WkExercicio and the cadastro; for 3 or 4 it reads tb_cadastro_fiscal by cadastro; any other
    ''' value reads tb_cadastro_financeiro by sistema and seqsistema. For example, sistema 4 with
    ''' seqsistema 1500 looks up tb_cadastro_fiscal where cadastro is 1500. It returns 0 when no row
    ''' is found.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim kont As Integer = 0
        Dim ds As New DataSet
        Dim dr As DataRow
        Dim da As SqlClient.SqlDataAdapter
        Dim wk As String = ""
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
        da.Fill(ds)
        ' Only the first returned row is used when several match; its contribuinte text is
        ' converted back to Integer on assignment to kont.
        If ds.Tables(0).Rows.Count > 0 Then
            dr = ds.Tables(0).Rows(0)
            kont = dr!contribuinte.ToString
        End If
        Return kont
    End Function
    ''' <summary>
    ''' Writes one temporary payment-slip row and returns its id, or "Erro" on any exception.
    ''' Correction, fine and interest are always zero, and the suggested value equals valor. The
    ''' address text comes from the register table chosen by sistema, and the row is tagged with
    ''' WkCodUsuario, which DeletaDados later uses to clear it.
    ''' </summary>
    Public Function GerarGuia(ByVal contribuinte As String, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal nossonumero As Double)
        Dim correcao As Decimal = 0.0
        Dim multa As Decimal = 0.0
        Dim juros As Decimal = 0.0
        Dim sugerido As Decimal = 0.0
        Dim endereco As String = ""
        Dim id As Integer = 0
        ' The id is taken from a new Guid's hash, masked to a non-negative Integer, so ids from
        ' quick successive calls or from different users are not expected to repeat.
        id = Guid.NewGuid().GetHashCode() And Integer.MaxValue
        Try
            endereco = ""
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
            correcao = 0
            multa = 0
            juros = 0
            ' With all surcharges fixed at zero, the suggested amount is just the debt value:
            ' valor 120.00 gives sugerido 120.00.
            sugerido = valor
            nossonumero = nossonumero
            'DADOS DO ENDEREÇO
            If sistema = 2 Then
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                da.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    ' Joins street code, street name, number, district, block and lot into one
                    ' line, for example "15-Rua A, N.º 100   Bairro: Centro  Quadra: 3  Lote: 7".
                    endereco = dr!codigo_logradouro.ToString & "-" & dr!nome.ToString & ", N.º " & dr!numero.ToString & "   Bairro: " & dr!bairro.ToString & "  Quadra: " & dr!quadra.ToString & "  Lote: " & dr!lote_inscricao.ToString
                End If
                ds = Nothing
                dr = Nothing
                da = Nothing
            End If
            ' The fiscal register gives only street, number and district, so this address has no
            ' block or lot parts.
            If sistema = 3 Or sistema = 4 Then
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", conn)
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                da.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    endereco = dr!logradouro.ToString & "-" & dr!nome.ToString & ", N.º " & dr!numero.ToString & "   Bairro: " & dr!bairro.ToString
                End If
                ds = Nothing
                dr = Nothing
                da = Nothing
            End If
            ' This register is read without joining the street table, and the address is just
            ' property name and location, for example "Sítio X-Km 12".
            If sistema = 5 Then
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", conn)
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                da.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    endereco = dr!nome_propriedade.ToString & "-" & dr!localizacao.ToString
                End If
                ds = Nothing
                dr = Nothing
                da = Nothing
            End If
            'GRAVAÇÃO DO DADO
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_tmp_guias_pagto(id,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_correcao,valor_multa,valor_juros,valor_sugerido,endereco_localizacao,usuario,nossonumero) VALUES (@id,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@valor_correcao,@valor_multa,@valor_juros,@valor_sugerido,@endereco_localizacao,@usuario,@nossonumero)"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            ' contribuinte is a String here, but the parameter is Int, so the provider converts it
            ' when the command runs. Text that is not a number raises an error that the Catch
            ' turns into "Erro".
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            ' Parameters are matched to the SQL placeholders by name, so adding them in a
            ' different order from the column list has no effect.
            cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = juros
            cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = multa
            cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = correcao
            cmd.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = sugerido
            ' For a VarChar parameter with a Size, SqlClient sends at most 255 characters of
            ' endereco.
            cmd.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = endereco
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
            ' The random id is the only value handed back, so it is the caller's single handle on
            ' the row just written.
            Return id
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function
End Class
