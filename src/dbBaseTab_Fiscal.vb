' Fills the tributo combos, loads a year's row into FrmBaseTab_Fiscal, and writes it back as a
' single INSERT or UPDATE. Gravar calls VerificaChave to choose between the two. The first, last,
' previous and next buttons ask the database for a neighbouring year and pass it to Carregar. The
' tributo combos need their lists before Carregar can select a stored code in them. Every command
' shares conn, opening it only when closed and closing it afterwards, so each call leaves the
' connection closed.
Imports System.Data.SqlClient

''' <summary>
''' Data access of the fiscal billing bases (tb_basetab_fiscal), one row per year: the ISS, TLL and
''' publicity bases and, for ISS and TLL, the tributo charged at a fixed value with that value.
''' dbCalculoIssTx reads them when it calculates. Loaded values go into the default instance of
''' FrmBaseTab_Fiscal.
''' </summary>
Public Class dbBaseTab_Fiscal

    ''' <summary>
    ''' ISS tributos (system 3) of the working year; the combo gives the tributo code.
    ''' </summary>
    Public Sub AlimentaTributoIss()
        ' The list is limited to WkExercicio, so a code stored for another year may have no
        ' matching entry when Carregar selects it.
        AlimentaTributo(FrmBaseTab_Fiscal.CmbCod_Tributo_Iss, 3)
    End Sub

    ''' <summary>
    ''' Fee tributos (system 4) of the working year.
    ''' </summary>
    Public Sub AlimentaTributoTll()
        AlimentaTributo(FrmBaseTab_Fiscal.CmbCod_Tributo_Tll, 4)
    End Sub

    Private Sub AlimentaTributo(ByVal combo As ComboBox, ByVal sistema As Integer)
        Try
            Dim da As New SqlDataAdapter("select tributo,(cast(tributo as varchar(10)) + ' - ' + descricao) as descr from tb_tributos where sistema = @sistema and exercicio = @exercicio order by tributo", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            Dim ds As New DataSet
            da.Fill(ds)
            combo.DataSource = ds.Tables(0).DefaultView
            combo.DisplayMember = "descr"
            combo.ValueMember = "tributo"
            ' Index -1 leaves the combo blank instead of showing its first tributo as if it were
            ' chosen.
            combo.SelectedIndex = -1
        Catch ex As Exception
            MsgBox("Erro ao carregar os tributos!")
        End Try
    End Sub

    ''' <summary>
    ''' ExecuteScalar gives Nothing when no row comes back and DBNull for a null aggregate. Both
    ''' become 0.
    ''' </summary>
    Private Function Contar(ByVal sql As String, ByVal exercicio As Integer) As Integer
        Dim cmd As New SqlCommand(sql, conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim qtd As Object = cmd.ExecuteScalar()
        conn.Close()
        If IsDBNull(qtd) OrElse qtd Is Nothing Then Return 0
        Return CInt(qtd)
    End Function

    ''' <summary>
    ''' The result is the row count for the year, and 0 means the year is absent. The function has
    ''' no declared type, so the Integer comes back as Object.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer)
        Return Contar("Select count(*) from tb_basetab_fiscal where exercicio = @exercicio", exercicio)
    End Function

    Public Sub DeletaRegistro(ByVal exercicio As Integer)
        Dim cmd As New SqlCommand("delete from tb_basetab_fiscal where exercicio = @exercicio", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts the year's bases, or rewrites them when the year exists. A tributo combo left empty
    ''' stores NULL.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal baseiss As Decimal, ByVal basetll As Decimal, ByVal basepublicidade As Decimal, ByVal cod_tributo_iss As String, ByVal valor_fixo_tributo_iss As Decimal, ByVal cod_tributo_tll As String, ByVal valor_fixo_tributo_tll As Decimal)
        Dim cmd As New SqlCommand("", conn)
        ' Saving a new year finds a count of 0 and inserts. Saving that year again finds 1 and
        ' updates the same row, so a year never gets two rows through this method.
        If VerificaChave(exercicio) = 0 Then
            cmd.CommandText = "INSERT INTO tb_basetab_fiscal (exercicio,baseiss,basetll,basepublicidade,cod_tributo_iss,valor_fixo_tributo_iss,cod_tributo_tll,valor_fixo_tributo_tll) " &
                              "VALUES (@exercicio,@baseiss,@basetll,@basepublicidade,@cod_tributo_iss,@valor_fixo_tributo_iss,@cod_tributo_tll,@valor_fixo_tributo_tll)"
        Else
            cmd.CommandText = "UPDATE tb_basetab_fiscal SET baseiss = @baseiss,basetll = @basetll,basepublicidade = @basepublicidade,cod_tributo_iss = @cod_tributo_iss," &
                              "valor_fixo_tributo_iss = @valor_fixo_tributo_iss,cod_tributo_tll = @cod_tributo_tll,valor_fixo_tributo_tll = @valor_fixo_tributo_tll WHERE exercicio = @exercicio"
        End If
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@baseiss", SqlDbType.Decimal).Value = baseiss
        cmd.Parameters.Add("@basetll", SqlDbType.Decimal).Value = basetll
        cmd.Parameters.Add("@basepublicidade", SqlDbType.Decimal).Value = basepublicidade
        ' An empty code becomes DBNull. Any other text goes through CInt, so non-numeric text
        ' throws before anything is written.
        cmd.Parameters.Add("@cod_tributo_iss", SqlDbType.Int).Value = If(cod_tributo_iss = "", DBNull.Value, CObj(CInt(cod_tributo_iss)))
        cmd.Parameters.Add("@valor_fixo_tributo_iss", SqlDbType.Decimal).Value = valor_fixo_tributo_iss
        cmd.Parameters.Add("@cod_tributo_tll", SqlDbType.Int).Value = If(cod_tributo_tll = "", DBNull.Value, CObj(CInt(cod_tributo_tll)))
        cmd.Parameters.Add("@valor_fixo_tributo_tll", SqlDbType.Decimal).Value = valor_fixo_tributo_tll
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' The amount boxes reformat their text as four-decimal values, so they are filled with four
    ''' decimals.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer)
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_basetab_fiscal where exercicio = @exercicio", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.Fill(ds)
        ' Rows(0) expects the year to exist. With no row it raises an exception, and no box of the
        ' form is changed.
        Dim row As DataRow = ds.Tables(0).Rows(0)
        With FrmBaseTab_Fiscal
            .TxtExercicio.Text = row("exercicio").ToString
            ' Valor turns NULL into 0 and formats with four decimals in the current culture. For
            ' example, 12.5 becomes 12.5000 with that culture's separators.
            .TxtBaseIss.Text = Valor(row("baseiss"))
            .TxtBaseTll.Text = Valor(row("basetll"))
            .TxtBasePublicidade.Text = Valor(row("basepublicidade"))
            .TxtValor_Fixo_Tributo_Iss.Text = Valor(row("valor_fixo_tributo_iss"))
            .TxtValor_Fixo_Tributo_Tll.Text = Valor(row("valor_fixo_tributo_tll"))
            ' SelectedValue is matched against the combo's tributo column. A NULL code clears the
            ' selection instead.
            If IsDBNull(row("cod_tributo_iss")) Then .CmbCod_Tributo_Iss.SelectedIndex = -1 Else .CmbCod_Tributo_Iss.SelectedValue = row("cod_tributo_iss")
            If IsDBNull(row("cod_tributo_tll")) Then .CmbCod_Tributo_Tll.SelectedIndex = -1 Else .CmbCod_Tributo_Tll.SelectedValue = row("cod_tributo_tll")
        End With
    End Sub

    Private Function Valor(ByVal campo As Object) As String
        If IsDBNull(campo) Then Return FormatNumber(0, 4)
        Return FormatNumber(campo, 4)
    End Function

    Public Sub limpar()
        With FrmBaseTab_Fiscal
            .TxtExercicio.Text = ""
            .TxtBaseIss.Text = ""
            .TxtBaseTll.Text = ""
            .TxtBasePublicidade.Text = ""
            .TxtValor_Fixo_Tributo_Iss.Text = ""
            .TxtValor_Fixo_Tributo_Tll.Text = ""
            .CmbCod_Tributo_Iss.SelectedIndex = -1
            .CmbCod_Tributo_Tll.SelectedIndex = -1
        End With
    End Sub

    ''' <summary>
    ''' A null result means there is no neighbouring year, and the form keeps its current row. Any
    ''' exception is swallowed, so a failed move shows nothing.
    ''' </summary>
    Private Sub Mover(ByVal sql As String, ByVal exercicio As Integer)
        Try
            Dim cmd As New SqlCommand(sql, conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim achado As Object = cmd.ExecuteScalar()
            conn.Close()
            If Not IsDBNull(achado) AndAlso achado IsNot Nothing Then Carregar(CInt(achado))
        Catch ex As Exception
        End Try
    End Sub

    Public Sub MovePrimeiro()
        ' The 0 is bound to @exercicio, but this query never reads it.
        Mover("Select min(exercicio) from tb_basetab_fiscal", 0)
    End Sub

    Public Sub MoveUltimo()
        Mover("Select max(exercicio) from tb_basetab_fiscal", 0)
    End Sub

    Public Sub MoveAnterior(ByVal exercicio As Integer)
        ' This picks the largest year below the current one. With years 1, 3 and 4 stored and 3
        ' current, it loads 1. On the first year it finds none and nothing changes.
        Mover("Select max(exercicio) from tb_basetab_fiscal where exercicio < @exercicio", exercicio)
    End Sub

    Public Sub MoveProximo(ByVal exercicio As Integer)
        ' This picks the smallest year above the current one. On the last year the result is null
        ' and the form stays as it is.
        Mover("Select min(exercicio) from tb_basetab_fiscal where exercicio > @exercicio", exercicio)
    End Sub

    ''' <summary>
    ''' Every year, or the typed one. The year stays the first column, which the double click reads.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal exercicio As String)
        Try
            Dim sql As String = "SELECT exercicio,baseiss,basetll,basepublicidade,cod_tributo_iss,valor_fixo_tributo_iss,cod_tributo_tll,valor_fixo_tributo_tll FROM tb_basetab_fiscal"
            ' A blank filter lists every year. A non-numeric filter makes CInt throw, and the
            ' message box shows the error.
            If exercicio <> "" Then sql &= " WHERE exercicio = @exercicio"
            Dim da As New SqlDataAdapter(sql & " ORDER BY exercicio", conn)
            If exercicio <> "" Then da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CInt(exercicio)
            Dim ds As New DataSet
            da.Fill(ds)
            grid.DataSource = ds
            ' DataTable.ToString gives the table name that Fill assigned, which binds the grid to
            ' that single table of the set.
            grid.DataMember = ds.Tables(0).ToString
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
