''' <summary>
''' Data access of the IPTU collection items (tb_itens_iptu), one row per year and tributo: the
''' item of the register it is computed on, its values and the calculation table and operator the
''' IPTU calculation applies. Loaded values go into the default instance of FrmItens_Iptu.
''' </summary>
Public Class dbItens_Iptu

    ''' <summary>
    ''' The item names the IPTU calculation recognises.
    ''' </summary>
    Public Sub AlimentaItem()
        ' Clearing first keeps repeated calls from doubling the list. Carregar selects among these
        ' with FindStringExact, which ignores case, so a stored item must spell one of these
        ' names; the backslash in "terreno\edificacao" is a literal character, since VB strings
        ' have no escapes.
        FrmItens_Iptu.CmbItem.Items.Clear()
        FrmItens_Iptu.CmbItem.Items.AddRange(New Object() {"terreno", "edificacao", "edificacao_unidade", "edificacao_terreno", "fracao_terreno", "terreno\edificacao", "Terreno_Proporcional_Unid", "testada_imovel", "testada_taxa", "testada_fracao", "Fixo"})
    End Sub

    ''' <summary>
    ''' IPTU tributos (system 2) of one year; the combo gives the tributo code as SelectedValue.
    ''' </summary>
    Public Sub AlimentaTributo(ByVal exercicio As Integer)
        Try
            ' Only system 2 of the given year, labelled "code - description"; any failure shows
            ' one fixed message.
            Dim da As New SqlClient.SqlDataAdapter("select tributo,(cast(tributo as varchar) + ' - ' + descricao) as descr from tb_tributos where exercicio = @exercicio and sistema = 2 order by tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Dim ds As New DataSet
            da.Fill(ds)
            FrmItens_Iptu.CmbTributo.DataSource = ds.Tables(0).DefaultView
            FrmItens_Iptu.CmbTributo.DisplayMember = "descr"
            FrmItens_Iptu.CmbTributo.ValueMember = "tributo"
            ' Binding selects the first row, so the index is reset to start with no tributo
            ' chosen.
            FrmItens_Iptu.CmbTributo.SelectedIndex = -1
        Catch ex As Exception
            MsgBox("Erro ao carregar os tributos!")
        End Try
    End Sub

    ''' <summary>
    ''' The year and tributo pair is the whole key of tb_itens_iptu; every keyed statement here
    ''' takes it from this helper.
    ''' </summary>
    Private Sub Parametros(ByVal cmd As SqlClient.SqlCommand, ByVal exercicio As Integer, ByVal tributo As Integer)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
    End Sub

    ''' <summary>
    ''' Count of rows with the pair; Gravar treats 0 as new and anything else as existing.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal tributo As Integer)
        Dim cmd As New SqlClient.SqlCommand("Select count(*) from tb_itens_iptu WHERE exercicio = @exercicio and tributo = @tributo", conn)
        Parametros(cmd, exercicio, tributo)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existe As Integer = cmd.ExecuteScalar
        conn.Close()
        Return existe
    End Function

    ''' <summary>
    ''' Writes no history itself: GravarTabelaAlteracao must run before this, while the row still
    ''' exists, or the change log keeps nothing of it.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal tributo As Integer)
        Dim cmd As New SqlClient.SqlCommand("delete from tb_itens_iptu WHERE exercicio = @exercicio and tributo = @tributo", conn)
        Parametros(cmd, exercicio, tributo)
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Copies the item as it stands into tb_itens_iptu_alteracoes with the user and the time, before
    ''' a change or a delete.
    ''' </summary>
    Public Sub GravarTabelaAlteracao(ByVal exercicio As Integer, ByVal tributo As Integer)
        ' INSERT…SELECT copies the current row on the server with the user code and the server's
        ' GETDATE(); when the pair has no row yet, as on a first save, it inserts nothing and does
        ' not fail.
        Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_itens_iptu_alteracoes (exercicio,tributo,tipo,item,valor,operador_calculo,tabela_calculo,valor_predial,ponto_iptu,ufm,calculo_valor_referencia,quant_ufm,percent_ufm,usuario,data_alteracao) " &
                                            "SELECT exercicio,tributo,tipo,item,valor,operador_calculo,tabela_calculo,valor_predial,ponto_iptu,ufm,calculo_valor_referencia,quant_ufm,percent_ufm,@usuario,GETDATE() FROM tb_itens_iptu WHERE exercicio = @exercicio and tributo = @tributo", conn)
        Parametros(cmd, exercicio, tributo)
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts a new year/tributo pair, otherwise rewrites the item. Values come as the texts of the
    ''' boxes; an empty number is stored as NULL.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal tributo As Integer, ByVal tipo As Integer, ByVal item As String, ByVal valor As String, ByVal operador_calculo As String, ByVal tabela_calculo As String, ByVal valor_predial As String, ByVal ponto_iptu As String, ByVal ufm As String, ByVal calculo_valor_referencia As String, ByVal quant_ufm As String, ByVal percent_ufm As String)
        ' The statement is picked before binding; both texts use the same parameter names, so one
        ' set of parameters serves either.
        Dim cmd As New SqlClient.SqlCommand("", conn)
        If VerificaChave(exercicio, tributo) = 0 Then
            cmd.CommandText = "INSERT INTO tb_itens_iptu (exercicio,tributo,tipo,item,valor,operador_calculo,tabela_calculo,valor_predial,ponto_iptu,ufm,calculo_valor_referencia,quant_ufm,percent_ufm) " &
                              "VALUES (@exercicio,@tributo,@tipo,@item,@valor,@operador_calculo,@tabela_calculo,@valor_predial,@ponto_iptu,@ufm,@calculo_valor_referencia,@quant_ufm,@percent_ufm)"
        Else
            cmd.CommandText = "UPDATE tb_itens_iptu SET tipo = @tipo,item = @item,valor = @valor,operador_calculo = @operador_calculo,tabela_calculo = @tabela_calculo,valor_predial = @valor_predial," &
                              "ponto_iptu = @ponto_iptu,ufm = @ufm,calculo_valor_referencia = @calculo_valor_referencia,quant_ufm = @quant_ufm,percent_ufm = @percent_ufm WHERE exercicio = @exercicio and tributo = @tributo"
        End If
        Parametros(cmd, exercicio, tributo)
        cmd.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo
        cmd.Parameters.Add("@item", SqlDbType.VarChar, 50).Value = item
        ' Blank number boxes go through Numero and are stored as NULL rather than 0, so an empty
        ' value and a zero value stay distinct.
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = Numero(valor)
        cmd.Parameters.Add("@operador_calculo", SqlDbType.VarChar, 1).Value = operador_calculo
        cmd.Parameters.Add("@tabela_calculo", SqlDbType.VarChar, 100).Value = tabela_calculo
        cmd.Parameters.Add("@valor_predial", SqlDbType.Decimal).Value = Numero(valor_predial)
        cmd.Parameters.Add("@ponto_iptu", SqlDbType.Int).Value = Numero(ponto_iptu)
        cmd.Parameters.Add("@ufm", SqlDbType.VarChar, 1).Value = ufm
        cmd.Parameters.Add("@calculo_valor_referencia", SqlDbType.VarChar, 1).Value = calculo_valor_referencia
        cmd.Parameters.Add("@quant_ufm", SqlDbType.Decimal).Value = Numero(quant_ufm)
        cmd.Parameters.Add("@percent_ufm", SqlDbType.Decimal).Value = Numero(percent_ufm)
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Whitespace-only text counts as empty, e.g. "  " gives DBNull; other text goes through CDec
    ''' with the current culture, so "abc" throws and the save stops before the command runs.
    ''' </summary>
    Private Function Numero(ByVal texto As String) As Object
        If texto Is Nothing OrElse texto.Trim = "" Then Return DBNull.Value
        Return CDec(texto)
    End Function

    ''' <summary>
    ''' Reads the pair's row into the form; with no row, Rows(0) throws before any box changes. The
    ''' type is matched by prefix with a trailing space, so a stored 1 finds "1 - Imposto" and not
    ''' an entry starting with "10".
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal tributo As Integer)
        Dim ds As New DataSet()
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_itens_iptu where exercicio = @exercicio and tributo = @tributo", conn)
        Parametros(da.SelectCommand, exercicio, tributo)
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)
        With FrmItens_Iptu
            .TxtExercicio.Text = row.Item("exercicio").ToString
            .CmbTributo.SelectedValue = row.Item("tributo")
            ' The type combo lists "1 - Imposto" and so on, so the stored number picks its item.
            .CmbTipo.SelectedIndex = .CmbTipo.FindString(row.Item("tipo").ToString & " ")
            ' Exact, case-insensitive match against the AlimentaItem names and the calculation
            ' table list; a stored value not in the list gives -1 and leaves the combo empty.
            .CmbItem.SelectedIndex = .CmbItem.FindStringExact(row.Item("item").ToString)
            ' NULL numbers load as empty boxes, mirroring Numero, so a load followed by a save
            ' keeps them NULL; e.g. 1.5 shows as "1.5000".
            .TxtValor.Text = If(IsDBNull(row.Item("valor")), "", FormatNumber(row.Item("valor"), 4))
            .TxtOperador_Calculo.Text = row.Item("operador_calculo").ToString
            .CmbTabela_Calculo.SelectedIndex = .CmbTabela_Calculo.FindStringExact(row.Item("tabela_calculo").ToString)
            .TxtValorPredial.Text = If(IsDBNull(row.Item("valor_predial")), "", FormatNumber(row.Item("valor_predial"), 4))
            .TxtPontoIptu.Text = row.Item("ponto_iptu").ToString
            .CmbUfm.SelectedIndex = .CmbUfm.FindStringExact(row.Item("ufm").ToString)
            .cmbVR.SelectedIndex = .cmbVR.FindStringExact(row.Item("calculo_valor_referencia").ToString)
            ' The UFM quantity is shown as a whole number through CInt, which rounds half to even,
            ' e.g. 2.5 gives "2" and 3.5 gives "4"; the percentage keeps two decimals.
            .txtQtdeUfm.Text = If(IsDBNull(row.Item("quant_ufm")), "", CInt(row.Item("quant_ufm")).ToString)
            .txtPercentualUfm.Text = If(IsDBNull(row.Item("percent_ufm")), "", FormatNumber(row.Item("percent_ufm"), 2))
        End With
    End Sub

    ''' <summary>
    ''' Clears the item fields; the year, outside the edit panel, stays.
    ''' </summary>
    Public Sub limpar()
        ' Choices go to -1 and boxes to empty, which a following Gravar turns into NULL numbers
        ' through Numero.
        With FrmItens_Iptu
            .CmbTributo.SelectedIndex = -1
            .CmbTipo.SelectedIndex = -1
            .CmbItem.SelectedIndex = -1
            .TxtValor.Text = ""
            .TxtOperador_Calculo.Text = ""
            .CmbTabela_Calculo.SelectedIndex = -1
            .TxtValorPredial.Text = ""
            .TxtPontoIptu.Text = ""
            .CmbUfm.SelectedIndex = -1
            .cmbVR.SelectedIndex = -1
            .txtQtdeUfm.Text = ""
            .txtPercentualUfm.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Items of one year; exercicio and tributo stay the first two columns, which the double click
    ''' reads.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As Integer)
        Try
            Dim ds As New DataSet()
            ' Ordered by tributo only, since the filter fixes the year; a failure shows the
            ' exception message and leaves the grid as it was.
            Dim da As New SqlClient.SqlDataAdapter("SELECT exercicio,tributo,tipo,item,valor,operador_calculo,tabela_calculo,valor_predial,ponto_iptu,ufm,calculo_valor_referencia,quant_ufm,percent_ufm FROM tb_itens_iptu WHERE exercicio = @exercicio ORDER BY tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            grid.DataSource = ds
            ' DataTable.ToString returns the table name Fill gave it, "Table", so the grid binds
            ' to that table.
            grid.DataMember = ds.Tables(0).ToString
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
