Imports System
Imports System.Data
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports MySql.Data

''' <summary>
''' Data access for the reading-route screen. It fills the controls of the FrmAguaRotaLeitura
''' default form instance and reads or changes tb_agua_rotaleitura through the shared connection
''' conn. The query methods open conn only when it is closed and close it again when they finish.
''' </summary>
Public Class DbAguaRotaLeitura
    Public Sub AlimentaLeiturista()
        Try
            ' The display text is "code - name", cast to varchar, sorted by name. ValueMember is
            ' codigo, so SelectedValue gives the reader's code. An error is shown and leaves the
            ' combo unbound.
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(nome as varchar(max))) as coluna12 FROM tb_leiturista_agua order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmAguaRotaLeitura.CmbCodigo_Leiturista.DataSource = ds.Tables(0).DefaultView
            FrmAguaRotaLeitura.CmbCodigo_Leiturista.DisplayMember = "coluna12"
            FrmAguaRotaLeitura.CmbCodigo_Leiturista.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub AlimentaLogradouro()
        Try
            ' Only streets with no dt_exclusao are offered. ValueMember codigo makes SelectedValue
            ' the street code used by the other methods.
            Dim da As New SqlDataAdapter("select codigo, nome as descr from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmAguaRotaLeitura.CmbLogradouro.DataSource = ds.Tables(0).DefaultView
            FrmAguaRotaLeitura.CmbLogradouro.DisplayMember = "descr"
            FrmAguaRotaLeitura.CmbLogradouro.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the selections and the sequence box and empties the grid. The combo lists are not
    ''' reloaded.
    ''' </summary>
    Public Sub Limpar()
        FrmAguaRotaLeitura.CmbCodigo_Leiturista.SelectedValue = -1
        FrmAguaRotaLeitura.CmbLogradouro.SelectedValue = -1
        FrmAguaRotaLeitura.TxtSequencia.Text = ""
        FrmAguaRotaLeitura.GridRota.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Counts the rows for this reader and street pair across all routes, so a result above 0 means
    ''' the street is already on one of the reader's routes. On error it shows the message and
    ''' returns 0, the same value as no match.
    ''' </summary>
    Public Function BuscaDuplicidade(ByVal leiturista As Integer, ByVal logradouro As Integer)
        Try
            Dim command As SqlCommand = New SqlCommand("", conn)
            command.CommandText = "Select count(*) from tb_agua_rotaleitura where leiturista = " & leiturista & " and logradouro = " & logradouro
            command.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim coluna As Integer = CInt(command.ExecuteScalar)
            conn.Close()
            Return coluna

        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the highest sequencia within the given route of the reader; a route with no rows
    ''' gives NULL, returned as 0. For rows with 1, 4 and 7 the result is 7. Errors go to the caller.
    ''' </summary>
    Public Function BuscaSequencia(ByVal leiturista As Integer, ByVal rota As Integer)
        Try
            Dim command As SqlCommand = New SqlCommand("", conn)
            command.CommandText = "Select max(sequencia) from tb_agua_rotaleitura where leiturista = " & leiturista & " and rota = @rota"
            command.Parameters.Add("@rota", SqlDbType.Int).Value = rota
            command.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim coluna As Object = command.ExecuteScalar
            conn.Close()
            Return If(IsDBNull(coluna), 0, CInt(coluna))

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Moves every row of this reader and route at or after sequencia down one place, which opens a
    ''' slot. For example, rows 1, 2, 3 with sequencia 2 become 1, 3, 4. An UPDATE returns no result
    ''' set, so ExecuteScalar gives Nothing and the function returns 0 whether or not rows changed.
    ''' Errors go to the caller.
    ''' </summary>
    Public Function AlterarSequencia(ByVal leiturista As Integer, ByVal rota As Integer, ByVal sequencia As Integer)
        Try
            Dim command As SqlCommand = New SqlCommand("", conn)
            command.CommandText = "update tb_agua_rotaleitura set sequencia=sequencia+1 where leiturista = " & leiturista & " and rota = " & rota & " and sequencia >= " & sequencia
            command.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim coluna As Integer = CInt(command.ExecuteScalar)
            conn.Close()
            Return coluna

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Sub Incluir(ByVal leiturista As Integer, ByVal logradouro As Integer, ByVal sequencia As Integer, ByVal rota As Integer)
        Try
            Dim command As SqlCommand = New SqlCommand("", conn)
            command.CommandText = "INSERT INTO tb_agua_rotaleitura(leiturista,logradouro,sequencia,rota) VALUES (@leiturista,@logradouro,@sequencia,@rota)"
            command.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
            command.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            command.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
            command.Parameters.Add("@rota", SqlDbType.Int).Value = rota
            If conn.State = ConnectionState.Closed Then conn.Open()
            command.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro na Inclusão da Rota! - " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes only the row that matches all four values. The sequence numbers of the rows that
    ''' remain are not changed.
    ''' </summary>
    Public Sub Excluir(ByVal leiturista As Integer, ByVal rota As Integer, ByVal logradouro As Integer, ByVal sequencia As Integer)
        Try
            Dim command As SqlCommand = New SqlCommand("", conn)
            command.CommandText = "delete from tb_agua_rotaleitura where leiturista=@leiturista and logradouro=@logradouro and sequencia=@sequencia and rota=@rota"
            command.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
            command.Parameters.Add("@logradouro", SqlDbType.Int).Value = logradouro
            command.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
            command.Parameters.Add("@rota", SqlDbType.Int).Value = rota
            If conn.State = ConnectionState.Closed Then conn.Open()
            command.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox("Erro na Exclusão! - " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds GridRota for one reader and route, ordered by sequencia. The grid must have four
    ''' columns in this order: route, street code, name with CEP, sequence. There is no Try here, so
    ''' query errors reach the caller.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal leiturista As Integer, ByVal rota As Integer)

        FrmAguaRotaLeitura.GridRota.Rows.Clear()

        Dim Col1, Col2, Col3, Col4 As DataGridViewCell
        Dim ds As DataSet = New DataSet
        ' isnull turns a missing CEP into an empty string. Without it, the whole name expression
        ' would be NULL and the name cell would be blank.
        Dim da = New SqlDataAdapter("Select tb_agua_rotaleitura.rota,tb_agua_rotaleitura.logradouro,tb_logradouro.nome + ' CEP:' + isnull(tb_logradouro.CEP,'') as nome,tb_agua_rotaleitura.sequencia from tb_agua_rotaleitura inner join tb_logradouro on tb_agua_rotaleitura.logradouro = tb_logradouro.codigo where tb_agua_rotaleitura.leiturista = " & leiturista & " and tb_agua_rotaleitura.rota = " & rota & " order by rota,sequencia", conn)
        da.Fill(ds)
        For Each DR As DataRow In ds.Tables(0).Rows
            Dim _Row As DataGridViewRow = New DataGridViewRow()

            Col1 = New DataGridViewTextBoxCell
            Col1.Value = DR("rota").ToString
            _Row.Cells.Add(Col1)

            Col2 = New DataGridViewTextBoxCell
            Col2.Value = DR("logradouro").ToString
            _Row.Cells.Add(Col2)

            Col3 = New DataGridViewTextBoxCell
            Col3.Value = DR("nome").ToString
            _Row.Cells.Add(Col3)

            Col4 = New DataGridViewTextBoxCell
            Col4.Value = DR("sequencia").ToString
            _Row.Cells.Add(Col4)

            FrmAguaRotaLeitura.GridRota.Rows.Add(_Row)

            _Row = Nothing
            ' DoEvents after each row keeps the form responsive while large routes load.
            My.Application.DoEvents()
        Next
    End Sub
End Class
