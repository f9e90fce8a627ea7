Imports System.Data.SqlClient

''' <summary>
''' Data access of the reading sheet screen (FrmBoletimLeitura). A sheet is a row of
''' tb_boletim_leitura (year, month, reader, reading order) and one row of tb_boletim_leitura_det a
''' connection, in the order the reader walks: by street and number, by delivery sequence, by the
''' reader's route or by razão/rota/sequência. Excluded connections never go on a sheet;
''' disconnected and sealed ones only when the screen's boxes ask for them. Like the other water
''' classes it uses the shared conn and the form's default instance.
''' </summary>
Public Class dbBoletimLeitura

    Sub Limpar()
        With FrmBoletimLeitura
            .TxtId.Text = ""
            .TxtExercicio.Text = WkExercicio
            .CmbMes.SelectedIndex = Month(Now) - 1
            .CmbCodigo_Leiturista.SelectedIndex = -1
            .TxtRazao.Text = ""
            .TxtRota.Text = ""
            .ChDesligado.Checked = False
            .ChLacradas.Checked = False
            .GridItens.Rows.Clear()
            .GridRazaoRota.Rows.Clear()
        End With
    End Sub

    Sub AlimentaLeiturista()
        Dim da As New SqlDataAdapter("SELECT codigo, (cast(codigo as varchar) + ' - ' + cast(nome as varchar(max))) as coluna12 FROM tb_leiturista_agua order by nome", conn)
        Dim ds As New DataSet
        da.Fill(ds)
        FrmBoletimLeitura.CmbCodigo_Leiturista.DataSource = ds.Tables(0).DefaultView
        FrmBoletimLeitura.CmbCodigo_Leiturista.DisplayMember = "coluna12"
        FrmBoletimLeitura.CmbCodigo_Leiturista.ValueMember = "codigo"
    End Sub

    ''' <summary>
    ''' How many street entries the reading routes hold; with any, the screen starts on the route
    ''' order.
    ''' </summary>
    ReadOnly Property VerificaRota As Integer
        Get
            Dim cmd As New SqlCommand("Select count(*) from tb_agua_rotaleitura", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim wcont As Integer = cmd.ExecuteScalar
            conn.Close()
            Return wcont
        End Get
    End Property

    ''' <summary>
    ''' The codes of the ticked streets, comma-separated; "" when none is ticked.
    ''' </summary>
    ReadOnly Property VerificaSelecao As String
        Get
            Return String.Join(",", Selecionados().ConvertAll(Function(c) c.ToString).ToArray)
        End Get
    End Property

    Private Function Selecionados() As List(Of Integer)
        Dim lista As New List(Of Integer)
        For Each row As DataGridViewRow In FrmBoletimLeitura.GridItens.Rows
            If CBool(If(row.Cells("incluir").Value, False)) Then lista.Add(CInt(row.Cells("logradouro").Value))
        Next
        Return lista
    End Function

    Sub marcar_todos()
        For Each row As DataGridViewRow In FrmBoletimLeitura.GridItens.Rows
            row.Cells("incluir").Value = True
        Next
    End Sub

    Sub desmarcar_todos()
        For Each row As DataGridViewRow In FrmBoletimLeitura.GridItens.Rows
            row.Cells("incluir").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Shows the lists the chosen order needs: the street list for the street and route orders,
    ''' the razão/rota list for that order, neither for the delivery sequence.
    ''' </summary>
    Sub AlimentaGrid(ByVal ordem As String)
        With FrmBoletimLeitura
            .GridItens.Rows.Clear()
            .GrupoLogradouro.Visible = (ordem = "Ra_CodLog_Numero" Or ordem = "RotaLeitura")
            .GrupoRazaoRota.Visible = (ordem = "ra_razao_rota")
        End With
    End Sub

    Private Sub PreencheLogradouros(ByVal da As SqlDataAdapter)
        Dim dt As New DataTable
        da.Fill(dt)
        FrmBoletimLeitura.GridItens.Rows.Clear()
        For Each row As DataRow In dt.Rows
            FrmBoletimLeitura.GridItens.Rows.Add(False, row("codigo"), row("nome").ToString)
        Next
    End Sub

    ''' <summary>
    ''' The streets that have water connections, by name.
    ''' </summary>
    Sub CarregaLogradouros()
        PreencheLogradouros(New SqlDataAdapter("SELECT codigo, nome FROM tb_logradouro WHERE codigo IN (SELECT cod_logradouro FROM tb_cadlig_agua) ORDER BY nome", conn))
    End Sub

    ''' <summary>
    ''' The streets of the reader's routes, in route and sequence order.
    ''' </summary>
    Sub CarregaLogradourosRota(ByVal leiturista As Integer)
        Dim da As New SqlDataAdapter("SELECT r.logradouro AS codigo, l.nome FROM tb_agua_rotaleitura r LEFT JOIN tb_logradouro l ON l.codigo = r.logradouro WHERE r.leiturista = @leiturista ORDER BY r.rota, r.sequencia", conn)
        da.SelectCommand.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
        PreencheLogradouros(da)
    End Sub

    Sub AdicionaItem(ByVal razao As Integer, ByVal rota As Integer)
        FrmBoletimLeitura.GridRazaoRota.Rows.Add(razao, rota)
    End Sub

    ''' <summary>
    ''' Writes the sheet's header and returns its id, which the screen keeps for printing.
    ''' </summary>
    Function Gravar(ByVal exercicio As Integer, ByVal mes As Integer, ByVal leiturista As String, ByVal ordem As String) As Double
        Dim cmd As New SqlCommand("INSERT INTO tb_boletim_leitura (codigo_leiturista, data_geracao, exercicio, mes, ordem, usuario) " &
                                  "VALUES (@leiturista, @data, @exercicio, @mes, @ordem, @usuario); SELECT SCOPE_IDENTITY()", conn)
        cmd.Parameters.Add("@leiturista", SqlDbType.Int).Value = If(leiturista = "", DBNull.Value, CObj(CInt(leiturista)))
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@ordem", SqlDbType.VarChar).Value = ordem
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim wid As Double = CDbl(cmd.ExecuteScalar)
        conn.Close()
        FrmBoletimLeitura.TxtId.Text = wid
        Return wid
    End Function

    ''' <summary>
    ''' Fills the sheet with the connections of the chosen order, each with its meter and the last
    ''' reading before the sheet's month. Returns "" when done and the error text otherwise.
    ''' </summary>
    Function GerarBoletim(ByVal id As Double, ByVal exercicio As Integer, ByVal mes As Integer, ByVal ordem As String,
                          ByVal razao As String, ByVal rota As String, ByVal desligado As Boolean) As String
        Try
            Dim sql As String = "SELECT c.cadastro, c.numero_hidrometro, c.numero, c.sequencia FROM tb_cadlig_agua c "
            Dim filtro As String = "WHERE c.situacao <> '6 - Excluída'"
            If Not desligado Then filtro &= " AND c.situacao <> '3 - Desligado'"
            If Not FrmBoletimLeitura.ChLacradas.Checked Then filtro &= " AND c.situacao <> '1 - Lacrado'"
            Dim cmd As New SqlCommand("", conn)

            Select Case ordem
                Case "logradouro"
                    sql &= filtro & " AND c.cod_logradouro IN (" & ListaParametros(cmd, "l", Selecionados()) & ") ORDER BY c.cod_logradouro, c.numero, c.sequencia"
                Case "rotaleitura"
                    sql &= "INNER JOIN tb_agua_rotaleitura r ON r.logradouro = c.cod_logradouro AND r.leiturista = (SELECT codigo_leiturista FROM tb_boletim_leitura WHERE id = @id) " &
                           filtro & " AND c.cod_logradouro IN (" & ListaParametros(cmd, "l", Selecionados()) & ") ORDER BY r.rota, r.sequencia, c.numero, c.sequencia"
                    cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
                Case "razaorotasequencia"
                    Dim pares As New List(Of String)
                    For Each row As DataGridViewRow In FrmBoletimLeitura.GridRazaoRota.Rows
                        pares.Add(ParRazaoRota(cmd, pares.Count, row.Cells(0).Value, row.Cells(1).Value))
                    Next
                    If razao <> "" And rota <> "" Then pares.Add(ParRazaoRota(cmd, pares.Count, razao, rota))
                    If pares.Count > 0 Then filtro &= " AND (" & String.Join(" OR ", pares.ToArray) & ")"
                    sql &= filtro & " ORDER BY c.razao, c.rota, c.sequencia"
                Case Else
                    sql &= filtro & " ORDER BY c.sequencia, c.cadastro"
            End Select
            cmd.CommandText = sql
            Dim ligacoes As New DataTable
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(ligacoes)

            Dim insere As New SqlCommand("INSERT INTO tb_boletim_leitura_det (id_boletim_leitura, cadastro, hidrometro, numero, sequencia, leitura_anterior) " &
                "VALUES (@id, @cadastro, @hidrometro, @numero, @sequencia, ISNULL((SELECT TOP 1 leitura FROM tb_cadleitura_agua WHERE cadastro = @cadastro AND (exercicio < @exercicio OR (exercicio = @exercicio AND mes < @mes)) ORDER BY exercicio DESC, mes DESC), 0))", conn)
            insere.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            insere.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            insere.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            insere.Parameters.Add("@cadastro", SqlDbType.BigInt)
            insere.Parameters.Add("@hidrometro", SqlDbType.VarChar)
            insere.Parameters.Add("@numero", SqlDbType.Int)
            insere.Parameters.Add("@sequencia", SqlDbType.Int)
            If conn.State = ConnectionState.Closed Then conn.Open()
            For Each row As DataRow In ligacoes.Rows
                insere.Parameters("@cadastro").Value = row("cadastro")
                insere.Parameters("@hidrometro").Value = row("numero_hidrometro")
                insere.Parameters("@numero").Value = CInt(Val(row("numero").ToString))
                insere.Parameters("@sequencia").Value = row("sequencia")
                insere.ExecuteNonQuery()
            Next
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return ex.Message
        End Try
    End Function

    Private Function ListaParametros(ByVal cmd As SqlCommand, ByVal prefixo As String, ByVal valores As List(Of Integer)) As String
        If valores.Count = 0 Then Return "NULL"
        Dim nomes As New List(Of String)
        For Each v In valores
            Dim nome = "@" & prefixo & nomes.Count
            cmd.Parameters.Add(nome, SqlDbType.Int).Value = v
            nomes.Add(nome)
        Next
        Return String.Join(",", nomes.ToArray)
    End Function

    Private Function ParRazaoRota(ByVal cmd As SqlCommand, ByVal n As Integer, ByVal razao As Object, ByVal rota As Object) As String
        cmd.Parameters.Add("@razao" & n, SqlDbType.BigInt).Value = CLng(razao)
        cmd.Parameters.Add("@rota" & n, SqlDbType.BigInt).Value = CLng(rota)
        Return "(c.razao = @razao" & n & " AND c.rota = @rota" & n & ")"
    End Function

End Class
