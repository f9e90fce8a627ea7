''' <summary>
''' Keeps water exemption rules in tb_agua_isencao and moves them between the database and the
''' FrmAguaIsencao controls. Limpar and Carregar fill the form. Gravar inserts or updates a rule and
''' writes the generated id back to the form through fIdentity. BuscarCategoria lists the rules that
''' have no deletion stamp, and DeletarRegistro sets that stamp. All methods share the connection
''' conn, opening it only when it is closed and closing it after use.
''' </summary>
Public Class dbAguaIsencao

    ''' <summary>
    ''' Both period dates reset to today instead of to an empty value, and the two group boxes are
    ''' enabled again whatever state an earlier load left them in.
    ''' </summary>
    Public Sub Limpar()
        FrmAguaIsencao.TxtCodigo.Text = ""
        FrmAguaIsencao.TxtPeriodoIni.Value = Now.Date
        FrmAguaIsencao.TxtPeriodoFin.Value = Now.Date
        FrmAguaIsencao.TxtParam.Text = ""
        FrmAguaIsencao.TxtConsumoIni.Text = ""
        FrmAguaIsencao.TxtConsumoFin.Text = ""
        FrmAguaIsencao.TxtLei_Decreto.Text = ""
        FrmAguaIsencao.GrConsumo.Enabled = True
        FrmAguaIsencao.GrVigencia.Enabled = True
    End Sub

    ''' <summary>
    ''' There is no error handling here, so an id with no matching row makes Rows(0) throw to the
    ''' caller. TxtParam is not reloaded.
    ''' </summary>
    Public Sub Carregar(codigo As Integer)
        Dim dsCidades As New DataSet
        Dim Tabela As New SqlClient.SqlDataAdapter("SELECT * from tb_agua_isencao WHERE id = @codigo", conn)
        Tabela.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Tabela.Fill(dsCidades)
        Dim dRow As DataRow
        dRow = dsCidades.Tables(0).Rows(0)
        FrmAguaIsencao.TxtCodigo.Text = dRow.Item("id").ToString
        FrmAguaIsencao.TxtPeriodoIni.Value = dRow.Item("periodo_ini").ToString
        FrmAguaIsencao.TxtPeriodoFin.Value = dRow.Item("periodo_fin").ToString
        FrmAguaIsencao.TxtConsumoIni.Text = dRow.Item("consumo_ini").ToString
        FrmAguaIsencao.TxtConsumoFin.Text = dRow.Item("consumo_fin").ToString
        FrmAguaIsencao.TxtLei_Decreto.Text = dRow.Item("lei_decreto").ToString
    End Sub

    ''' <summary>
    ''' Inserts when no row has this id, and the database assigns the new id. Otherwise only
    ''' lei_decreto is updated, so the period and consumption range of an existing rule never change
    ''' here. Returns the affected row count, or 0 on error.
    ''' </summary>
    Public Function Gravar(id As Integer, periodo_ini As Date, periodo_fin As Date, consumo_ini As Integer, consumo_fin As Integer, lei_decreto As String)
        ' One command object is reused: first for the existence count, then rewritten as the
        ' INSERT or UPDATE, and disposed in Finally.
        Dim Contador As New SqlClient.SqlCommand("", conn), Resultado As Integer
        Try
            Contador.CommandText = "SELECT count(*) FROM tb_agua_isencao WHERE id = @id"
            Contador.Parameters.Add("@id", SqlDbType.Int).Value = id
            Contador.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Resultado = Contador.ExecuteScalar
            conn.Close()
            If Resultado = 0 Then
                ' No id column is listed, so the database generates it; usuario and data_cadastro
                ' record who created the rule and when.
                Contador.CommandText = "INSERT INTO tb_agua_isencao(periodo_ini,periodo_fin,consumo_ini,consumo_fin,lei_decreto,usuario,data_cadastro) VALUES (@periodo_ini,@periodo_fin,@consumo_ini,@consumo_fin,@lei_decreto,@usuario,@data_cadastro)"
                Contador.Parameters.Add("@periodo_ini", SqlDbType.Date).Value = periodo_ini
                Contador.Parameters.Add("@periodo_fin", SqlDbType.Date).Value = periodo_fin
                Contador.Parameters.Add("@consumo_ini", SqlDbType.Int).Value = consumo_ini
                Contador.Parameters.Add("@consumo_fin", SqlDbType.Int).Value = consumo_fin
                Contador.Parameters.Add("@lei_decreto", SqlDbType.VarChar, 255).Value = lei_decreto
                Contador.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                Contador.Parameters.Add("@data_cadastro", SqlDbType.DateTime).Value = Now
            Else
                ' Clear is required because @id from the count is still attached and is added
                ' again below. A second parameter with the same name would make the command fail.
                Contador.Parameters.Clear()
                Contador.CommandText = "UPDATE tb_agua_isencao SET lei_decreto = @lei_decreto WHERE id = @id"
                Contador.Parameters.Add("@id", SqlDbType.Int).Value = id
                Contador.Parameters.Add("@lei_decreto", SqlDbType.VarChar, 255).Value = lei_decreto
            End If
            If conn.State = ConnectionState.Closed Then conn.Open()
            Resultado = Contador.ExecuteNonQuery
            ' fIdentity must run before Finally closes conn, because @@IDENTITY is read in the
            ' same session as the insert. For example, an insert affecting 1 row with generated id
            ' 15 puts 15 into TxtCodigo.
            If Resultado > 0 AndAlso Contador.CommandText.StartsWith("INSERT") Then FrmAguaIsencao.TxtCodigo.Text = fIdentity()
        Catch excecao As Exception
            MsgBox("Não foi possível gravar o registro: " & excecao.Message)
            Return 0
        Finally
            conn.Close()
            Contador.Dispose()
        End Try
        Return Resultado
    End Function

    Public Function fIdentity() As Integer
        Try
            Dim Tabela As New DataSet
            Dim CmdTabela As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            CmdTabela.Fill(Tabela)
            Return Integer.Parse(Tabela.Tables(0).Rows(0).Item(0).ToString)
        Catch excecao As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Works as a soft delete: the row stays but gets the excluding user and time, and the
    ''' data_exclusao is null filter in BuscarCategoria then hides it. Returns the number of rows
    ''' stamped, which is 0 when the id matches nothing.
    ''' </summary>
    Public Function DeletarRegistro(ByVal codigo As Integer)
        Dim resultado As Integer = 0
        Try
            Dim Contador As New SqlClient.SqlCommand("", conn)
            Contador.CommandText = "update tb_agua_isencao set usuario_exclusao=@usuario,data_exclusao=@data_exclusao WHERE id = @codigo"
            Contador.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            Contador.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            Contador.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
            Contador.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            resultado = Contador.ExecuteNonQuery
            conn.Close()
            Contador.Dispose()
        Catch excecao As Exception
            conn.Close()
            Return MsgBox("Não foi possível deletar o registro: " & excecao.Message)
        End Try
        Return resultado
    End Function


    ''' <summary>
    ''' A non-empty parametro_valor filters lei_decreto by substring and sorts by it. An empty one
    ''' lists all active rules by id.
    ''' </summary>
    Public Sub BuscarCategoria(ByVal grid As DataGridView, ByVal parametro_nome As String, ByVal parametro_valor As String)
        Try
            Dim tabela As New DataTable
            Dim consulta As String = ""
            If Not parametro_valor = "" Then
                consulta = "SELECT * FROM tb_agua_isencao WHERE data_exclusao is null and lei_decreto LIKE @descricao ORDER BY lei_decreto"
            Else
                consulta = "SELECT * FROM tb_agua_isencao where data_exclusao is null order by id"
            End If
            Dim comando As New SqlClient.SqlCommand(consulta, conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' The value is wrapped in wildcards, so "Lei 12" becomes "%Lei 12%" and matches
            ' anywhere in lei_decreto.
            If Not parametro_valor = "" Then comando.Parameters.Add("descricao", SqlDbType.VarChar).Value = "%" & parametro_valor & "%"
            Dim da As New SqlClient.SqlDataAdapter(comando)
            da.Fill(tabela)
            conn.Close()
            comando.Dispose()
            grid.DataSource = tabela
            grid.DataMember = tabela.ToString
        Catch excecao As Exception
            ' On error the connection is closed and the grid keeps its previous data source.
            conn.Close()
            MsgBox("Erro ao buscar os dados no banco de dados : " & excecao.Message)
        End Try
    End Sub


End Class
