' Backs the fiscal items screen: pickers for the system and its tributos, then save, load, delete
' and search of items keyed by sistema, tributo, item and exercicio. Every keyed statement shares
' the WHERE text in Onde and gets its four parameters from Chave, so count, delete, update and
' load all match the same row. Gravar first counts the key with VerificaChave to choose between
' INSERT and UPDATE. Commands open the shared connection only when it is closed and close it after
' running, while adapters let Fill open and close it themselves.
Imports System.Data.SqlClient

''' <summary>
''' Data access of the fiscal collection items (tb_itens_fiscal): per year, system (3 ISS, 4 fees)
''' and tributo, the items a business is charged by, each with its value, floor and kind of charge
''' (0 percentage, 1 fixed value, 2 UFM) that dbCalculoIssTx applies. Loaded values go into the
''' default instance of FrmItens_Fiscal.
''' </summary>
Public Class dbItens_Fiscal

    ''' <summary>
    ''' Lists only systems 3 and 4, shown as "3 - description"; the value is the code, which
    ''' AlimentaTributo takes and Carregar selects by. Any load failure shows one fixed message and
    ''' leaves the list as it was.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim da As New SqlDataAdapter("SELECT codigo,(cast(codigo as varchar) + ' - ' + cast(descricao as varchar(max))) as coluna12 FROM tb_sistemas where codigo = 3 or codigo = 4 order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmItens_Fiscal.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmItens_Fiscal.CmbSistema.DisplayMember = "coluna12"
            FrmItens_Fiscal.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os sistemas!")
        End Try
    End Sub

    ''' <summary>
    ''' Tributos of the chosen system in the working year.
    ''' </summary>
    Public Sub AlimentaTributo(ByVal sistema As Integer)
        ' Filters by WkExercicio, not by any box on the screen; with no Try here, a query failure
        ' goes to the caller.
        Dim da As New SqlDataAdapter("SELECT tributo,(cast(tributo as varchar(10)) + ' - ' + cast(descricao as varchar(100))) as coluna12 FROM tb_tributos where sistema = @sistema and exercicio = @exercicio order by tributo", conn)
        da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        Dim ds As New DataSet
        da.Fill(ds)
        FrmItens_Fiscal.CmbTributo.DataSource = ds.Tables(0).DefaultView
        FrmItens_Fiscal.CmbTributo.DisplayMember = "coluna12"
        FrmItens_Fiscal.CmbTributo.ValueMember = "tributo"
    End Sub

    ''' <summary>
    ''' Binds the four parameter names used in Onde; the command text only has to hold those names
    ''' by the time it runs, so Gravar can set its text first and bind afterwards.
    ''' </summary>
    Private Sub Chave(ByVal cmd As SqlCommand, ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String, ByVal exercicio As Integer)
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@item", SqlDbType.VarChar, 30).Value = item
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
    End Sub

    ''' <summary>
    ''' The leading space lets it be appended straight after a table name or a SET list.
    ''' </summary>
    Private Const Onde As String = " WHERE sistema = @sistema and tributo = @tributo and item = @item and exercicio = @exercicio"

    ''' <summary>
    ''' Returns how many rows hold the key, 0 when none; Gravar only tests it against 0, so any
    ''' count above zero means the key exists.
    ''' </summary>
    Public Function VerificaChave(ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String, ByVal exercicio As Integer)
        Dim cmd As New SqlCommand("Select count(*) from tb_itens_fiscal" & Onde, conn)
        Chave(cmd, sistema, tributo, item, exercicio)
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim qtd As Integer = cmd.ExecuteScalar()
        conn.Close()
        Return qtd
    End Function

    ''' <summary>
    ''' Removes every row with the key; a key with no row deletes nothing and raises no error.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String, ByVal exercicio As Integer)
        Dim cmd As New SqlCommand("delete from tb_itens_fiscal" & Onde, conn)
        Chave(cmd, sistema, tributo, item, exercicio)
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts a new key, otherwise rewrites the item. Value and floor come as the texts of their
    ''' boxes.
    ''' </summary>
    Public Sub Gravar(ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String, ByVal descricao As String, ByVal valor As String, ByVal observacao As String, ByVal tipo_cobranca As Integer, ByVal exercicio As Integer, ByVal valor_piso As String)
        ' The statement is picked before binding because VerificaChave closes the connection; this
        ' command reopens it below.
        Dim cmd As New SqlCommand("", conn)
        If VerificaChave(sistema, tributo, item, exercicio) = 0 Then
            cmd.CommandText = "INSERT INTO tb_itens_fiscal (exercicio,sistema,tributo,item,descricao,valor,observacao,tipo_cobranca,valor_piso) VALUES (@exercicio,@sistema,@tributo,@item,@descricao,@valor,@observacao,@tipo_cobranca,@valor_piso)"
        Else
            cmd.CommandText = "UPDATE tb_itens_fiscal SET descricao = @descricao,valor = @valor,observacao = @observacao,tipo_cobranca = @tipo_cobranca,valor_piso = @valor_piso" & Onde
        End If
        Chave(cmd, sistema, tributo, item, exercicio)
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 255).Value = descricao
        ' An empty value or floor box is stored as 0, e.g. "" becomes 0D; text that is not a
        ' number makes CDec throw before anything is written.
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = If(valor = "", 0D, CDec(valor))
        cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
        cmd.Parameters.Add("@tipo_cobranca", SqlDbType.Int).Value = tipo_cobranca
        cmd.Parameters.Add("@valor_piso", SqlDbType.Decimal).Value = If(valor_piso = "", 0D, CDec(valor_piso))
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' The value box reformats with four decimals and the floor box with two, so they are filled
    ''' that way.
    ''' </summary>
    Public Sub Carregar(ByVal sistema As Integer, ByVal tributo As Integer, ByVal item As String, ByVal exercicio As Integer)
        ' Rows(0) needs the key to exist; with no match it throws before any box changes.
        Dim da As New SqlDataAdapter("Select * from tb_itens_fiscal" & Onde, conn)
        Chave(da.SelectCommand, sistema, tributo, item, exercicio)
        Dim ds As New DataSet
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)
        With FrmItens_Fiscal
            .TxtExercicio.Text = row("exercicio").ToString
            ' SelectedValue matches against the lists bound by AlimentaSistema and
            ' AlimentaTributo, so the tributo list must already hold this system's tributos of the
            ' working year for the choice to show.
            .CmbSistema.SelectedValue = row("sistema")
            .CmbTributo.SelectedValue = row("tributo")
            .TxtItem.Text = row("item").ToString
            .TxtDescricao.Text = row("descricao").ToString
            ' NULL shows as zero; e.g. 12.5 becomes "12.5000" here and a NULL floor "0.00" below,
            ' in the current culture's number format.
            .TxtValor.Text = FormatNumber(If(IsDBNull(row("valor")), 0, row("valor")), 4)
            .TxtValorPiso.Text = FormatNumber(If(IsDBNull(row("valor_piso")), 0, row("valor_piso")), 2)
            .TxtObservacao.Text = row("observacao").ToString
            ' The stored code is used directly as the list index, so the combo's entries must stay
            ' in code order 0, 1, 2; NULL clears the choice.
            .CmbTipo_Cobranca.SelectedIndex = If(IsDBNull(row("tipo_cobranca")), -1, CInt(row("tipo_cobranca")))
        End With
    End Sub

    ''' <summary>
    ''' Resets the year to the working year and empties every field and choice.
    ''' </summary>
    Public Sub limpar()
        With FrmItens_Fiscal
            .TxtExercicio.Text = WkExercicio
            .CmbSistema.SelectedIndex = -1
            .CmbTributo.SelectedIndex = -1
            .TxtItem.Text = ""
            .TxtDescricao.Text = ""
            .TxtValor.Text = ""
            .TxtValorPiso.Text = ""
            .TxtObservacao.Text = ""
            .CmbTipo_Cobranca.SelectedIndex = -1
        End With
    End Sub

    ''' <summary>
    ''' Items of the year in the search's year box, all of them or those whose item (porItem) or
    ''' description holds the typed text. The key columns come first in the order Carregar reads
    ''' them: exercicio, sistema, tributo, item.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal porItem As Boolean)
        Try
            Dim sql As String = "SELECT exercicio,sistema,tributo,item,descricao,valor,valor_piso,tipo_cobranca,observacao FROM tb_itens_fiscal WHERE exercicio = @exercicio"
            If parametro <> "" Then
                ' The typed text is wrapped in % on both sides below, e.g. "taxa" becomes
                ' "%taxa%", and any % or _ it contains also acts as a LIKE wildcard.
                sql &= If(porItem, " and item LIKE @parametro", " and descricao LIKE @parametro")
            End If
            Dim da As New SqlDataAdapter(sql & " ORDER BY sistema,tributo,item", conn)
            ' Year box text that is not a whole number makes CInt throw, and the catch shows the
            ' message instead of filling the grid.
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CInt(FrmItens_Fiscal.TxtConsExerc.Text)
            If parametro <> "" Then da.SelectCommand.Parameters.Add("@parametro", SqlDbType.VarChar).Value = "%" & parametro & "%"
            Dim ds As New DataSet
            da.Fill(ds)
            grid.DataSource = ds
            ' DataTable.ToString gives the table name, "Table" as Fill names it, so the grid shows
            ' that table.
            grid.DataMember = ds.Tables(0).ToString
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
