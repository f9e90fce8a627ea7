''' <summary>
''' Fills the FrmAguaRotaLeitura reader and street combo boxes, and reads and writes the
''' reading-route rows in tb_agua_rotaleitura, each keyed by reader, route, street and sequence.
''' Each command runs on the shared conn. It opens conn only when it is closed and closes it
''' afterwards, while the adapters' Fill opens and closes a closed connection itself.
''' BuscaDuplicidade counts the existing reader/street pairs and BuscaSequencia gives the highest
''' sequence in a route. AlterarSequencia pushes the later sequences up by one so that Incluir can
''' place a row at a chosen position. AlimentaGrid rebuilds GridRota from a route's rows, and most
''' errors go to a message box, while BuscaSequencia and AlterarSequencia rethrow them.
''' </summary>
Public Class DbAguaRotaLeitura

    Public Sub AlimentaLeiturista()
        Try
            ' The display text joins the code and the name, so code 7 with name X shows as "7 -
            ' X", while the combo's value stays the bare codigo.
            Dim DaBase As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(nome as varchar(max))) as coluna12 FROM tb_leiturista_agua order by nome", conn)
            Dim Ds As New DataSet
            DaBase.Fill(Ds)
            FrmAguaRotaLeitura.CmbCodigo_Leiturista.DataSource = Ds.Tables(0).DefaultView
            FrmAguaRotaLeitura.CmbCodigo_Leiturista.DisplayMember = "coluna12"
            FrmAguaRotaLeitura.CmbCodigo_Leiturista.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub AlimentaLogradouro()
        Try
            ' Only streets whose dt_exclusao is null are offered, so excluded streets cannot be
            ' picked for a route.
            Dim DaBase As New SqlClient.SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim Ds As New DataSet
            DaBase.Fill(Ds)
            FrmAguaRotaLeitura.CmbLogradouro.DataSource = Ds.Tables(0).DefaultView
            FrmAguaRotaLeitura.CmbLogradouro.DisplayMember = "descr"
            FrmAguaRotaLeitura.CmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Resets both combos and the sequence box and empties GridRota, so the form can start a new
    ''' entry.
    ''' </summary>
    Public Sub Limpar()
        FrmAguaRotaLeitura.CmbCodigo_Leiturista.SelectedValue = -1
        FrmAguaRotaLeitura.CmbLogradouro.SelectedValue = -1
        FrmAguaRotaLeitura.TxtSequencia.Text = ""
        FrmAguaRotaLeitura.GridRota.Rows.Clear()
    End Sub
    ''' <summary>
    ''' The count covers every route of the reader, so any result above 0 means that reader already
    ''' has that street somewhere; on an error it shows the message and returns 0, which reads the
    ''' same as no duplicate.
    ''' </summary>
    Public Function BuscaDuplicidade(ByVal leiturista As Integer, ByVal logradouro As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_agua_rotaleitura where leiturista = @leiturista and logradouro = @logradouro"
            cmd.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
            cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim x As Integer = cmd.ExecuteScalar
            conn.Close()
            Return x
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Errors are rethrown to the caller instead of shown, so the caller decides how a failed
    ''' lookup is handled.
    ''' </summary>
    Public Function BuscaSequencia(ByVal leiturista As Integer, ByVal rota As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            ' This is the highest sequence within the given route of the reader.
            cmd.CommandText = "Select max(sequencia) from tb_agua_rotaleitura where leiturista = @leiturista and rota = @rota"
            cmd.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
            cmd.Parameters.Add("@rota", SqlDbType.Int).Value = rota
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()

            ' A route with no entries gives NULL, which is returned as 0.
            Dim r As Object = cmd.ExecuteScalar
            Dim y As Integer = 0
            ' For a route holding sequences 1, 2 and 5 this returns 5, since only the maximum is
            ' read and gaps are ignored.
            If r IsNot Nothing AndAlso Not IsDBNull(r) Then y = CInt(r)
            conn.Close()
            Return y

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Shifts every row of the reader's route at or after the given position up by one: sequences
    ''' 1, 2, 3 with sequencia 2 become 1, 3, 4, which leaves position 2 free for Incluir.
    ''' </summary>
    Public Function AlterarSequencia(ByVal leiturista As Integer, ByVal rota As Integer, ByVal sequencia As Integer)

        Try


            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "update tb_agua_rotaleitura set sequencia=sequencia+1 where leiturista = @leiturista and rota = @rota and sequencia >= @sequencia"
            cmd.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
            cmd.Parameters.Add("@rota", SqlDbType.Int).Value = rota
            cmd.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()

            Dim y As Integer = cmd.ExecuteScalar
            conn.Close()
            Return y

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Inserts one route row exactly as given, because the insert itself checks nothing; duplicate
    ''' and position handling sit in BuscaDuplicidade and AlterarSequencia.
    ''' </summary>
    Public Sub Incluir(ByVal leiturista As Integer, ByVal logradouro As Integer, ByVal sequencia As Integer, ByVal rota As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_agua_rotaleitura(leiturista,logradouro,sequencia,rota) VALUES (@leiturista,@logradouro,@sequencia,@rota)"
            cmd.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
            cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            cmd.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
            cmd.Parameters.Add("@rota", SqlDbType.Int).Value = rota
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro na Inclusão da Rota! - " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' All four fields must match for a row to be deleted, and the rows that remain are not
    ''' renumbered, so deleting 2 from 1, 2, 3 leaves 1 and 3.
    ''' </summary>
    Public Sub Excluir(ByVal leiturista As Integer, ByVal rota As Integer, ByVal logradouro As Integer, ByVal sequencia As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "delete from tb_agua_rotaleitura where leiturista=@leiturista and logradouro=@logradouro and sequencia=@sequencia and rota=@rota"
            cmd.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
            cmd.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            cmd.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
            cmd.Parameters.Add("@rota", SqlDbType.Int).Value = rota
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro na Exclusão! - " & ex.Message)
        End Try
    End Sub
    Public Sub AlimentaGrid(ByVal leiturista As Integer, ByVal rota As Integer)

        ' The grid is cleared first so that repeated loads replace its rows instead of appending
        ' to them.
        FrmAguaRotaLeitura.GridRota.Rows.Clear()

        Dim dsItens As New DataSet
        ' isnull turns a missing CEP into an empty string, so the name still shows as "name CEP:"
        ' instead of becoming NULL through the concatenation.
        Dim daItens As New SqlClient.SqlDataAdapter("Select tb_agua_rotaleitura.rota,tb_agua_rotaleitura.logradouro,tb_logradouro.nome + ' CEP:' + isnull(tb_logradouro.CEP,'') as nome,tb_agua_rotaleitura.sequencia from tb_agua_rotaleitura inner join tb_logradouro on tb_agua_rotaleitura.logradouro = tb_logradouro.codigo where tb_agua_rotaleitura.leiturista = @leiturista and tb_agua_rotaleitura.rota = @rota order by rota,sequencia", conn)
        daItens.SelectCommand.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
        daItens.SelectCommand.Parameters.Add("@rota", SqlDbType.Int).Value = rota
        daItens.Fill(dsItens)


        ' The cells are added in the order route, street code, name and sequence, and this order
        ' must match the column order of GridRota.
        For Each l As DataRow In dsItens.Tables(0).Rows


            Dim row As New DataGridViewRow()
            Dim cell As DataGridViewCell
            Dim cell1 As DataGridViewCell
            Dim cell2 As DataGridViewCell
            Dim cell4 As DataGridViewCell


            cell = New DataGridViewTextBoxCell()
            cell.Value = l.Item("rota").ToString
            row.Cells.Add(cell)


            cell1 = New DataGridViewTextBoxCell()
            cell1.Value = l.Item("logradouro").ToString
            row.Cells.Add(cell1)

            cell2 = New DataGridViewTextBoxCell()
            cell2.Value = l.Item("nome").ToString
            row.Cells.Add(cell2)

            cell4 = New DataGridViewTextBoxCell()
            cell4.Value = l.Item("sequencia").ToString
            row.Cells.Add(cell4)

            FrmAguaRotaLeitura.GridRota.Rows.Add(row)
            row = Nothing
            ' DoEvents lets the form repaint and handle input while a long route is loaded row by
            ' row.
            My.Application.DoEvents()

        Next
    End Sub

End Class
