' Reads and writes rural property rows of tb_cadastro_estrada between the database and the default
' FrmCadastro_Estrada instance. Two private helpers do most of the work: Valor runs a scalar
' statement that takes one @cadastro parameter, and Lista binds a combo to the first two columns
' of a query. The navigation methods find a neighbouring register number with Valor and pass it to
' Carregar, which fills the screen. Gravar asks VerificaChave whether to insert or update. The
' city list depends on the state, so AlimentaCidade must run before a city can be selected.
Imports System.Data.SqlClient

''' <summary>
''' Data of the rural property register (FrmCadastro_Estrada, sistema 5): one row a property in
''' tb_cadastro_estrada, read into and written from the screen's default instance. The state and
''' city are stored as the codes of tb_estados and tb_cidades, as the ITBI guide reads them.
''' </summary>
Public Class dbCadastro_Estrada

    Private Function Valor(ByVal sql As String, Optional ByVal cadastro As Object = 0) As Object
        Dim cmd As New SqlCommand(sql, conn)
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            ' The Finally block closes conn after the return value has been taken, so the
            ' connection ends closed even when the statement throws; the exception still reaches
            ' the caller.
            Return cmd.ExecuteScalar()
        Finally
            conn.Close()
        End Try
    End Function

    Private Sub Lista(ByVal cmb As ComboBox, ByVal sql As String, Optional ByVal codigo As Integer = 0)
        Dim da As New SqlDataAdapter(sql, conn)
        da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Dim dt As New DataTable
        da.Fill(dt)
        ' Column 1 is shown and column 0 is the value, so SelectedValue yields the stored code,
        ' for example EstadoID for CmbUF.
        cmb.DataSource = dt.DefaultView
        cmb.DisplayMember = dt.Columns(1).ColumnName
        cmb.ValueMember = dt.Columns(0).ColumnName
        cmb.SelectedIndex = -1
        cmb.SelectedIndex = -1
    End Sub

    Public Sub AlimentaContribuinte()
        Lista(FrmCadastro_Estrada.CmbContribuinte, "select codigo, nome from tb_contribuinte where dt_exclusao is null order by nome")
    End Sub

    Public Sub AlimentaUF()
        Lista(FrmCadastro_Estrada.CmbUF, "select EstadoID, EstadoSigla from tb_estados order by EstadoSigla")
    End Sub

    Public Sub AlimentaCidade(ByVal uf As Integer)
        Lista(FrmCadastro_Estrada.CmbCidade, "select CidadeID, CidNome from tb_cidades where EstadoID = @codigo order by CidNome", uf)
    End Sub

    Public Sub limpar()
        With FrmCadastro_Estrada
            For Each txt In { .TxtCadastro, .TxtContribuinte, .TxtNome_Propriedade, .TxtLocalizacao, .TxtIncra, .TxtCep}
                txt.Text = ""
            Next
            ' Gravar reads these boxes with IsNumeric and CDec and stores 0 for any text that is
            ' not numeric.
            .TxtHectares.Text = "0,00"
            .TxtAlqueires.Text = "0,00"
            ' A bound list may fall back on its first row the first time it is cleared, so twice.
            For Each cmb In { .CmbContribuinte, .CmbUF, .CmbContribuinte, .CmbUF}
                cmb.SelectedIndex = -1
            Next
            ' With its source removed, the city list stays empty until a state is chosen and
            ' AlimentaCidade refills it.
            .CmbCidade.DataSource = Nothing
        End With
    End Sub

    ''' <summary>The next free register number.</summary>
    Public Function codigoautomatico() As String
        ' The next number is max plus one over the whole table. With rows 1, 2 and 7 it proposes
        ' 8; with no rows, isnull gives 0 and the result is 1.
        Return CStr(Valor("select isnull(max(cadastro), 0) + 1 from tb_cadastro_estrada"))
    End Function

    ''' <summary>How many rows the register number has (0 or 1).</summary>
    Public Function VerificaChave(ByVal cadastro As String) As Integer
        ' Valor returns an Object, which is converted to Integer here; Gravar takes 0 to mean
        ' insert.
        Return Valor("select count(*) from tb_cadastro_estrada where cadastro = @cadastro", cadastro)
    End Function

    ''' <summary>Saves the property: a new row for a new number, else the number's row changes.</summary>
    Public Sub Gravar(ByVal cadastro As String, ByVal contribuinte As String, ByVal nome_propriedade As String, ByVal localizacao As String,
                      ByVal incra As String, ByVal hectares As String, ByVal alqueires As String, ByVal uf As Object, ByVal cidade As Object, ByVal cep As String)
        Dim sql As String = "update tb_cadastro_estrada set contribuinte = @contribuinte, nome_propriedade = @nome_propriedade, localizacao = @localizacao, " &
            "incra = @incra, hectares = @hectares, alqueires = @alqueires, uf = @uf, cidade = @cidade, cep = @cep where cadastro = @cadastro"
        ' Both statements use the same parameter set, so the update and the insert must keep
        ' identical parameter names.
        If VerificaChave(cadastro) = 0 Then
            sql = "insert into tb_cadastro_estrada (cadastro, contribuinte, nome_propriedade, localizacao, incra, hectares, alqueires, uf, cidade, cep) " &
                "values (@cadastro, @contribuinte, @nome_propriedade, @localizacao, @incra, @hectares, @alqueires, @uf, @cidade, @cep)"
        End If
        Dim cmd As New SqlCommand(sql, conn)
        With cmd.Parameters
            .Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            .Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            .Add("@nome_propriedade", SqlDbType.VarChar).Value = nome_propriedade
            .Add("@localizacao", SqlDbType.VarChar).Value = localizacao
            .Add("@incra", SqlDbType.VarChar).Value = incra
            ' Area text that is not numeric, including an empty box, is stored as 0 instead of
            ' failing the conversion.
            .Add("@hectares", SqlDbType.Decimal).Value = If(IsNumeric(hectares), CDec(hectares), 0D)
            .Add("@alqueires", SqlDbType.Decimal).Value = If(IsNumeric(alqueires), CDec(alqueires), 0D)
            ' uf and cidade come from the combos' SelectedValue. Nothing, meaning no selection, is
            ' sent as NULL; otherwise the numeric code is sent as text.
            .Add("@uf", SqlDbType.VarChar).Value = If(uf Is Nothing, DBNull.Value, CObj(CStr(uf)))
            .Add("@cidade", SqlDbType.VarChar).Value = If(cidade Is Nothing, DBNull.Value, CObj(CStr(cidade)))
            .Add("@cep", SqlDbType.VarChar).Value = cep
        End With
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub DeletaRegistro(ByVal cadastro As String)
        Valor("delete from tb_cadastro_estrada where cadastro = @cadastro", cadastro)
    End Sub

    Public Sub Carregar(ByVal cadastro As Double)
        Dim da As New SqlDataAdapter("select * from tb_cadastro_estrada where cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Dim dt As New DataTable
        da.Fill(dt)
        ' An unknown number leaves the screen as it is.
        If dt.Rows.Count = 0 Then Exit Sub
        Dim r As DataRow = dt.Rows(0)
        With FrmCadastro_Estrada
            .TxtCadastro.Text = r("cadastro").ToString
            .TxtContribuinte.Text = r("contribuinte").ToString
            ' -1 matches no contributor, so a register without an owner shows an empty combo.
            .CmbContribuinte.SelectedValue = If(IsDBNull(r("contribuinte")), -1, r("contribuinte"))
            .TxtNome_Propriedade.Text = r("nome_propriedade").ToString
            .TxtLocalizacao.Text = r("localizacao").ToString
            .TxtIncra.Text = r("incra").ToString
            .TxtHectares.Text = FormatNumber(If(IsDBNull(r("hectares")), 0, r("hectares")), 2)
            .TxtAlqueires.Text = FormatNumber(If(IsDBNull(r("alqueires")), 0, r("alqueires")), 2)
            .TxtCep.Text = r("cep").ToString
            ' The state is read only when it holds a number. The state is selected and its cities
            ' loaded before the city is set, because CmbCidade holds the cities of one state only.
            If IsNumeric(r("uf").ToString) Then
                .CmbUF.SelectedValue = CInt(r("uf"))
                AlimentaCidade(CInt(r("uf")))
                If IsNumeric(r("cidade").ToString) Then .CmbCidade.SelectedValue = CInt(r("cidade"))
            Else
                .CmbUF.SelectedIndex = -1
            End If
        End With
    End Sub

    Private Sub Mover(ByVal sql As String, Optional ByVal cadastro As Object = 0)
        ' Valor returns DBNull when min or max finds no row, as with MoveProximo on the last
        ' register. Nothing is then loaded and the screen keeps its record.
        Dim codigo = Valor(sql, cadastro)
        If codigo IsNot Nothing AndAlso Not IsDBNull(codigo) Then Carregar(codigo)
    End Sub

    Public Sub MovePrimeiro()
        Mover("select min(cadastro) from tb_cadastro_estrada")
    End Sub

    Public Sub MoveUltimo()
        Mover("select max(cadastro) from tb_cadastro_estrada")
    End Sub

    Public Sub MoveAnterior(ByVal cadastro As String)
        Mover("select max(cadastro) from tb_cadastro_estrada where cadastro < @cadastro", cadastro)
    End Sub

    Public Sub MoveProximo(ByVal cadastro As String)
        Mover("select min(cadastro) from tb_cadastro_estrada where cadastro > @cadastro", cadastro)
    End Sub

    ''' <summary>The properties whose owner or property name holds the text typed (all when empty).</summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal texto As String)
        Dim da As New SqlDataAdapter("select e.cadastro as Cadastro, c.nome as Contribuinte, e.nome_propriedade as Propriedade, e.localizacao as Localização " &
            "from tb_cadastro_estrada e left join tb_contribuinte c on c.codigo = e.contribuinte " &
            "where c.nome like @texto or e.nome_propriedade like @texto order by e.cadastro", conn)
        ' The text is wrapped in % on both sides, so an empty search becomes '%%' and matches
        ' every row whose owner name or property name is not NULL. A row whose contributor is
        ' absent from tb_contribuinte can match only through its property name.
        da.SelectCommand.Parameters.Add("@texto", SqlDbType.VarChar).Value = "%" & texto & "%"
        Dim dt As New DataTable
        da.Fill(dt)
        grid.DataSource = dt
    End Sub

End Class
