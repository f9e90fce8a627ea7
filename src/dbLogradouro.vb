' Reads and writes streets in tb_logradouro and their neighbourhood links in tb_logradouro_bairro
' over the shared connection conn, and fills the FrmLogradouro text boxes and a search grid. Each
' method opens conn only when it is not already open and closes it in its Finally, so the
' connection stays closed between calls. The navigation methods look up a code and hand it to
' Carregar, which opens the connection again on its own. Gravar and DeletaRegistro run all their
' statements in one transaction, so a failure leaves both tables unchanged. Deleted streets keep
' their row with dt_exclusao set: navigation, the grid and the name check skip them, while the
' code checks still count them.
Imports System.Data.SqlClient
Public Class dbLogradouro

    Public Sub New()
        ' construtor padrão
    End Sub

    ' -------------------------------------------------------------------------
    ' CODIGO AUTOMATICO
    ' -------------------------------------------------------------------------
    Public Function CodigoAutomatico() As Integer
        ' Proposes the highest existing code plus one, counting soft-deleted rows too. On an empty
        ' table MAX gives NULL, ISNULL turns it into 0 and the result is 1; with codes up to 57
        ' the result is 58. The number is not reserved, so Gravar called with novo set refuses it
        ' if another save has taken it in the meantime.
        Try
            Using dd = New SqlCommand("SELECT ISNULL(MAX(codigo), 0) + 1 FROM tb_logradouro", conn)
                ' State 1 is ConnectionState.Open and 0 is Closed. The same numeric comparisons
                ' appear throughout the class.
                If Not conn.State = 1 Then conn.Open()
                Return Convert.ToInt32(dd.ExecuteScalar())
            End Using

        Catch ex As Exception
            ' The Finally still runs after this close, and its state check keeps it from acting a
            ' second time before the exception is rethrown.
            If Not conn.State = 0 Then conn.Close()
            Throw
        Finally
            If Not conn.State = 0 Then conn.Close()
        End Try
    End Function

    ' -------------------------------------------------------------------------
    ' NAVEGAÇÃO (Entre Logradouro Ativos)
    ' -------------------------------------------------------------------------
    Public Sub MovePrimeiro()
        ' When there is no active street, ExecuteScalar returns Nothing and the form is left as it
        ' was.
        Try
            Dim primeiro As Integer? = Nothing

            Using dd As New SqlCommand("SELECT TOP 1 codigo FROM tb_logradouro WHERE dt_exclusao IS NULL ORDER BY codigo ASC", conn)
                If Not conn.State = System.Data.ConnectionState.Open Then conn.Open()
                Dim result = dd.ExecuteScalar()
                If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                    primeiro = Convert.ToInt32(result)
                End If
            End Using

            ' Carregar opens conn itself and closes it in its own Finally, so the Finally below
            ' usually finds it already closed.
            If primeiro.HasValue Then
                Carregar(primeiro.Value)
            End If

        Finally
            If Not conn.State = System.Data.ConnectionState.Closed Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' With active codes 3, 5 and 9 and code 7 deleted, moving back from 9 gives 5 and moving back
    ''' from 7 also gives 5, because the current code does not need to be active. Moving back from 3
    ''' finds no row, and nothing changes.
    ''' </summary>
    Public Sub MoveAnterior(codigoAtual As Integer)
        Try
            Dim anterior As Integer? = Nothing

            Using dd As New SqlCommand("SELECT TOP 1 codigo FROM tb_logradouro WHERE dt_exclusao IS NULL AND codigo < @codigo ORDER BY codigo DESC", conn)
                dd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigoAtual
                If Not conn.State = System.Data.ConnectionState.Open Then conn.Open()
                Dim result = dd.ExecuteScalar()
                If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                    anterior = Convert.ToInt32(result)
                End If
            End Using

            If anterior.HasValue Then
                Carregar(anterior.Value)
            End If

        Finally
            If Not conn.State = System.Data.ConnectionState.Closed Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' In the same example, moving forward from 5 gives 9, and from 9 it finds no row, so the form
    ''' keeps showing 9.
    ''' </summary>
    Public Sub MoveProximo(codigoAtual As Integer)
        Try
            Dim proximo As Integer? = Nothing

            Using dd As New SqlCommand("SELECT TOP 1 codigo FROM tb_logradouro WHERE dt_exclusao IS NULL AND codigo > @codigo ORDER BY codigo ASC", conn)
                dd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigoAtual
                If Not conn.State = System.Data.ConnectionState.Open Then conn.Open()
                Dim result = dd.ExecuteScalar()
                If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                    proximo = Convert.ToInt32(result)
                End If
            End Using

            If proximo.HasValue Then
                Carregar(proximo.Value)
            End If

        Finally
            If Not conn.State = System.Data.ConnectionState.Closed Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Deleted codes at the top are skipped, so the highest active code is loaded, not the highest
    ''' code in the table.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim ultimo As Integer? = Nothing

            Using dd As New SqlCommand("SELECT TOP 1 codigo FROM tb_logradouro WHERE dt_exclusao IS NULL ORDER BY codigo DESC", conn)
                If Not conn.State = System.Data.ConnectionState.Open Then conn.Open()
                Dim result = dd.ExecuteScalar()
                If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                    ultimo = Convert.ToInt32(result)
                End If
            End Using

            If ultimo.HasValue Then
                Carregar(ultimo.Value)
            End If

        Finally
            If Not conn.State = System.Data.ConnectionState.Closed Then conn.Close()
        End Try
    End Sub

    ' -------------------------------------------------------------------------
    ' VERIFICA RELACIONAMENTOS
    ' -------------------------------------------------------------------------
    Public Function VerificaLogradouroIPTU(logradouro As Integer) As Integer
        ' Each of these wrappers returns how many rows in another table reference the street code.
        ' Zero means nothing points to it.
        Return ContarRelacionamento("SELECT COUNT(*) FROM tb_cadastro_iptu WHERE codigo_logradouro = @codigo", logradouro)
    End Function

    Public Function VerificaLogradouroAGUA(logradouro As Integer) As Integer
        Return ContarRelacionamento("SELECT COUNT(*) FROM tb_cadlig_agua WHERE cod_logradouro = @codigo", logradouro)
    End Function

    Public Function VerificaLogradouroFISCAL(logradouro As Integer) As Integer
        Return ContarRelacionamento("SELECT COUNT(*) FROM tb_cadastro_fiscal WHERE logradouro = @codigo", logradouro)
    End Function

    Private Function ContarRelacionamento(sql As String, codigo As Integer) As Integer
        Try
            Using dd = New SqlCommand(sql, conn)
                dd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                If Not conn.State = 1 Then conn.Open()
                Return Convert.ToInt32(dd.ExecuteScalar())
            End Using
        Finally
            If Not conn.State = 0 Then conn.Close()
        End Try
    End Function

    ' -------------------------------------------------------------------------
    ' VERIFICA CHAVE UNICA
    ' -------------------------------------------------------------------------
    Public Function VerificaChave(codigo As Integer) As Integer
        Try
            ' Counts the row whatever its dt_exclusao, so 1 means the code is taken even when that
            ' street has been deleted.
            Using dd = New SqlCommand("SELECT COUNT(*) FROM tb_logradouro WHERE codigo = @codigo", conn)
                dd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                If Not conn.State = 1 Then conn.Open()
                Return Convert.ToInt32(dd.ExecuteScalar())
            End Using
        Finally
            If Not conn.State = 0 Then conn.Close()
        End Try
    End Function

    ' -------------------------------------------------------------------------
    ' VERIFICA NOME DUPLICADO
    ' -------------------------------------------------------------------------
    Public Function VerificaChaveNome(nome As String) As Integer
        Try
            ' Only active streets are compared, and the input is trimmed, so " Centro " matches a
            ' stored "Centro" while a deleted street's name is free to reuse.
            Using dd = New SqlCommand("SELECT COUNT(*) FROM tb_logradouro WHERE nome = @nome AND dt_exclusao IS NULL", conn)
                dd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome.Trim()
                If Not conn.State = 1 Then conn.Open()
                Return Convert.ToInt32(dd.ExecuteScalar())
            End Using
        Finally
            If Not conn.State = 0 Then conn.Close()
        End Try
    End Function

    ' -------------------------------------------------------------------------
    ' GRAVAR
    ' -------------------------------------------------------------------------
    Public Sub Gravar(codigo As Integer,
                               tipo As String,
                               nome As String,
                               dtBairros As DataTable,
                               Optional novo As Boolean = False)
        ' Stays Nothing until BeginTransaction succeeds, which tells the Catch whether there is
        ' anything to roll back.
        Dim transaction As SqlTransaction = Nothing

        Try
            If Not conn.State = 1 Then conn.Open()
            transaction = conn.BeginTransaction()

            ' -----------------------------------------------------------------
            ' VERIFICA SE é INSERT ou UPDATE
            ' -----------------------------------------------------------------
            Dim existe As Boolean
            ' This check runs inside the transaction and counts soft-deleted rows, so reusing a
            ' deleted code takes the UPDATE branch. A new street (novo) whose code another user
            ' saved in the meantime is refused instead of overwriting that street.
            Using dd As New SqlCommand("SELECT COUNT(*) FROM tb_logradouro WHERE codigo = @codigo", conn, transaction)
                dd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                existe = Convert.ToInt32(dd.ExecuteScalar()) > 0
            End Using
            ' The exception is thrown inside the Try, so the Catch rolls back the still-empty
            ' transaction before rethrowing it.
            If existe And novo Then Throw New Exception("Registro Duplicado!")

            If existe Then
                Using cmd As New SqlCommand("UPDATE tb_logradouro SET tipo = @tipo, nome = @nome, usuario = @usuario WHERE codigo = @codigo", conn, transaction)
                    cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                    cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 50).Value = tipo
                    cmd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
                    ' WkCodUsuario records which user last saved the street, on both the update
                    ' and the insert path.
                    cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                    cmd.ExecuteNonQuery()
                End Using
            Else
                Using cmd As New SqlCommand("INSERT INTO tb_logradouro (codigo, tipo, nome, usuario) VALUES (@codigo, @tipo, @nome, @usuario)", conn, transaction)
                    cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                    cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 50).Value = tipo
                    cmd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = nome
                    cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                    cmd.ExecuteNonQuery()
                End Using
            End If

            ' -----------------------------------------------------------------
            ' REGENERA BAIRROS QUE PERTENCEM AO LOGRADOURO
            ' -----------------------------------------------------------------
            Using cmd As New SqlCommand("DELETE FROM tb_logradouro_bairro WHERE codigo_logradouro = @codigo", conn, transaction)
                ' The links are replaced, not merged: every existing row for the code is deleted
                ' and the table's current rows are inserted again. A neighbourhood removed in the
                ' grid therefore disappears, and a dtBairros of Nothing leaves the street with
                ' none.
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                cmd.ExecuteNonQuery()
            End Using
            If dtBairros IsNot Nothing Then
                For Each dr As DataRow In dtBairros.Rows
                    ' Reading fields of a deleted DataRow throws, and those rows are being removed
                    ' anyway, so they are skipped.
                    If dr.RowState = DataRowState.Deleted Then Continue For
                    Dim nomeBairro As String = ""
                    ' Rows whose bairro is NULL or only spaces are skipped, and names are stored
                    ' trimmed, for example " Centro " becomes "Centro".
                    If Not IsDBNull(dr!bairro) Then nomeBairro = dr!bairro.ToString().Trim()
                    If nomeBairro = "" Then Continue For

                    ' A CEP that is NULL or blank is stored as database NULL. Otherwise the
                    ' trimmed text goes into a VarChar 9 parameter, which holds "12345-678".
                    Dim cepBairro As Object = DBNull.Value
                    If Not IsDBNull(dr!cep) Then
                        Dim c As String = dr!cep.ToString().Trim()
                        If c <> "" Then cepBairro = c
                    End If

                    ' One INSERT runs per kept row, all inside the same transaction as the street,
                    ' so every link is committed or rolled back together with it.
                    Using cmd As New SqlCommand("INSERT INTO tb_logradouro_bairro (codigo_logradouro, bairro, cep) VALUES (@codigo, @bairro, @cep)", conn, transaction)
                        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                        cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 150).Value = nomeBairro
                        cmd.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cepBairro
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End If

            ' -----------------------------------------------------------------
            ' COMMIT
            ' -----------------------------------------------------------------
            transaction.Commit()

        Catch ex As Exception
            If transaction IsNot Nothing Then
                ' Errors from Rollback are swallowed, for example when the connection has already
                ' broken, so that the original exception is the one rethrown to the caller.
                Try : transaction.Rollback() : Catch : End Try
            End If

            Throw

        Finally
            ' This runs after both commit and rollback, so the connection never stays open holding
            ' the transaction.
            If Not conn.State = 0 Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The older callers (web registration approval, ViaRápida) save a street with one
    ''' neighbourhood and its CEP given as text; a blank neighbourhood leaves the street with none.
    ''' </summary>
    Public Sub Gravar(codigo As Integer, tipo As String, nome As String, bairro As String, cep As String)
        ' The column names must be "bairro" and "cep", because the main Gravar reads the rows by
        ' those names. novo is left at False, so an existing code is updated instead of refused.
        Dim dtBairros As New DataTable
        dtBairros.Columns.Add("bairro")
        dtBairros.Columns.Add("cep")
        dtBairros.Rows.Add(bairro, cep)
        Gravar(codigo, tipo, nome, dtBairros)
    End Sub

    ' -------------------------------------------------------------------------
    ' EXCLUIR
    ' -------------------------------------------------------------------------
    Public Sub DeletaRegistro(codigo As Integer)
        Dim transaction As SqlTransaction = Nothing

        Try
            ' The links are removed for good, while the street row is only marked with a date and
            ' a user. CodigoAutomatico and VerificaChave therefore still count its code.
            If Not conn.State = 1 Then conn.Open()
            transaction = conn.BeginTransaction()

            ' -----------------------------------------------------------------
            ' REMOVE AS ASSOCIACOES ANTES DE SOFT-DELETE
            ' -----------------------------------------------------------------
            Using cmd As New SqlCommand("DELETE FROM tb_logradouro_bairro WHERE codigo_logradouro = @codigo", conn, transaction)
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                cmd.ExecuteNonQuery()
            End Using

            Using cmd As New SqlCommand("UPDATE tb_logradouro SET dt_exclusao = @data, usuario_exclusao = @usuario WHERE codigo = @codigo", conn, transaction)
                ' DateTime.Now is the local clock of the machine running this code.
                cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = DateTime.Now
                cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                cmd.ExecuteNonQuery()
            End Using

            transaction.Commit()

        Catch ex As Exception
            If transaction IsNot Nothing Then
                Try : transaction.Rollback() : Catch : End Try
            End If

            Throw

        Finally
            If Not conn.State = 0 Then conn.Close()
        End Try
    End Sub

    ' -------------------------------------------------------------------------
    ' CARREGAR
    ' -------------------------------------------------------------------------
    Public Sub Carregar(codigo As Integer)
        ' Clearing first means that a code with no row leaves the fields empty instead of showing
        ' the previous street. There is no dt_exclusao filter, so soft-deleted streets load too.
        limpar()
        Try
            Using dd = New SqlCommand("SELECT codigo, tipo, nome, dt_exclusao FROM tb_logradouro WHERE codigo = @codigo", conn)
                dd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
                If Not conn.State = 1 Then conn.Open()

                Using dr As SqlDataReader = dd.ExecuteReader
                    If dr.Read Then
                        With FrmLogradouro
                            .TxtCodigo.Text = dr!codigo.ToString()
                            .TxtTipo.Text = If(IsDBNull(dr!tipo), "", dr!tipo.ToString())
                            .TxtNome.Text = If(IsDBNull(dr!nome), "", dr!nome.ToString())
                        End With
                    End If
                End Using
            End Using

        Finally
            If Not conn.State = 0 Then conn.Close()
        End Try
    End Sub

    ' -------------------------------------------------------------------------
    ' LIMPA CAMPOS
    ' -------------------------------------------------------------------------
    Public Sub limpar()
        ' Only the three text boxes are reset; nothing else on the form is touched.
        FrmLogradouro.TxtCodigo.Text = ""
        FrmLogradouro.TxtTipo.Text = ""
        FrmLogradouro.TxtNome.Text = ""
    End Sub

    ' -------------------------------------------------------------------------
    ' ALIMENTAR GRID
    ' -------------------------------------------------------------------------
    Public Sub AlimentaGrid(grid As DataGridView, parametro As String, porCodigo As Boolean)
        Try
            ' With an empty parametro no filter is added, and every active street is listed in
            ' code order.
            Dim sql As String = "SELECT codigo, tipo, nome FROM tb_logradouro WHERE dt_exclusao IS NULL "

            If parametro <> "" Then
                If porCodigo Then
                    sql &= "AND codigo = @codigo "
                Else
                    sql &= "AND nome LIKE @nome "
                End If
            End If

            sql &= "ORDER BY codigo"

            Using dd As New SqlCommand(sql, conn)
                If parametro <> "" Then
                    If porCodigo Then
                        Dim cod As Integer
                        ' Text that is not a number, such as "12a", clears the grid and leaves
                        ' before any query runs. The Finally still runs, but the column setup
                        ' below is skipped.
                        If Not Integer.TryParse(parametro, cod) Then
                            grid.DataSource = Nothing
                            Exit Sub
                        End If
                        dd.Parameters.Add("@codigo", SqlDbType.Int).Value = cod
                    Else
                        ' Matches anywhere in the name: "rua" becomes "%rua%". A % or _ typed by
                        ' the user keeps its LIKE meaning.
                        dd.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = "%" & parametro & "%"
                    End If
                End If

                Dim dt As New DataTable()
                Using da As New SqlDataAdapter(dd)
                    ' Fill opens the connection itself when it is closed and returns it to the
                    ' state it found it in.
                    da.Fill(dt)
                End Using
                grid.DataSource = dt
            End Using

            grid.AutoGenerateColumns = True
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            grid.AllowUserToResizeColumns = True
            grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            grid.MultiSelect = False

            ' Columns are generated from the DataTable in SELECT order (codigo, tipo, nome). The
            ' count check keeps the indexing from failing when fewer columns exist.
            If grid.Columns.Count >= 3 Then
                With grid.Columns(0)
                    .HeaderText = "Cód."
                    .Width = 60
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                End With
                With grid.Columns(1)
                    .HeaderText = "Tipo"
                    .Width = 70
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                End With
                With grid.Columns(2)
                    .HeaderText = "Descrição"
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                End With
            End If

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so callers never see an exception. If
            ' Fill fails, the grid keeps its previous DataSource.
            MsgBox("Erro na pesquisa!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not conn.State = 0 Then conn.Close()
        End Try
    End Sub

End Class
