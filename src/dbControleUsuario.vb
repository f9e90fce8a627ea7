' Maintains which forms each user may open and with which rights, working on the grid
' FrmControleUsuario.GridItens. alimentaGrid fills the grid from the form catalogue
' tb_formularios, which gravaFormularios extends. carregaPermissoes reads the user's rows from
' tb_controle_formulario into the shared list lista and ticks the matching grid rows, and
' VerificaLista answers later lookups from that same list. gravar only inserts, one record per
' selected row, so the user's existing records stay unless deletaDadosUsuario runs first. Several
' methods do their work only when the shared connection conn is closed at the time of the call.
Imports System.Data.SqlClient
''' <summary>
''' Holds one permission record, where each right is an integer: 1 means granted, and any other
''' value is shown unticked.
''' </summary>
Public Class ListaForm

    Public Property formulario As String
    Public Property incluir As Integer
    Public Property alterar As Integer
    Public Property excluir As Integer
    Public Property pesquisar As Integer

End Class
Public Class dbControleUsuario
    Private status As String = ""
    Private lista As New List(Of ListaForm)

    Sub carregaPermissoes(ByVal usuario As Integer)
        Dim ds As New DataSet
        Dim command As SqlDataAdapter
        Dim dt As DataTable
        Dim dr As DataRow
        Dim lst As ListaForm
        Dim s As String
        Dim incluir As Integer = 0
        Dim Alterar As Integer = 0
        Dim excluir As Integer = 0
        Dim pesquisar As Integer = 0
        Dim permi As Boolean = False

        ' Clearing first keeps lista limited to this user, since VerificaLista reads it
        ' afterwards.
        lista.Clear()
        s = "select * from tb_controle_formulario where id_usuario = " & usuario
        command = New SqlDataAdapter(s, conn)
        command.Fill(ds)
        Dim Roda As String = ""
        For Each dr In ds.Tables(0).Rows
            If IsDBNull(dr.Item("incluir")) Then
                incluir = 0
            Else
                incluir = dr.Item("incluir").ToString
            End If
            If IsDBNull(dr.Item("alterar")) Then
                Alterar = 0
            Else
                Alterar = dr.Item("alterar").ToString
            End If
            If IsDBNull(dr.Item("excluir")) Then
                excluir = 0
            Else
                excluir = dr.Item("excluir").ToString
            End If
            If IsDBNull(dr.Item("pesquisar")) Then
                pesquisar = 0
            Else
                pesquisar = dr.Item("pesquisar").ToString
            End If
            lst = New ListaForm
            lst.formulario = dr.Item("nameForm").ToString
            lst.incluir = incluir
            lst.alterar = Alterar
            lst.excluir = excluir
            lst.pesquisar = pesquisar
            lista.Add(lst)
        Next

        ' Matching is by the nameForm text, and a right is ticked only when its stored value is
        ' exactly 1. Grid rows with no match in lista keep whatever ticks they already had, so
        ' calling DesmarcaTodos beforehand gives a view of this user alone.
        For Each rowGrid In FrmControleUsuario.GridItens.Rows
            For i = 0 To lista.Count - 1
                If rowGrid.Cells("nameForm").Value = lista.Item(i).formulario Then
                    rowGrid.Cells("seleciona").Value = True
                    If lista.Item(i).incluir = 1 Then
                        rowGrid.Cells("incluir").Value = True
                    Else
                        rowGrid.Cells("incluir").Value = False
                    End If
                    If lista.Item(i).alterar = 1 Then
                        rowGrid.Cells("alterar").Value = True
                    Else
                        rowGrid.Cells("alterar").Value = False
                    End If
                    If lista.Item(i).excluir = 1 Then
                        rowGrid.Cells("excluir").Value = True
                    Else
                        rowGrid.Cells("excluir").Value = False
                    End If
                    If lista.Item(i).pesquisar = 1 Then
                        rowGrid.Cells("pesquisar").Value = True
                    Else
                        rowGrid.Cells("pesquisar").Value = False
                    End If
                Else
                    Roda = ""
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Returns name when lista holds a form with that name, and an empty string otherwise,
    ''' including when lista is empty because carregaPermissoes has not run.
    ''' </summary>
    Function VerificaLista(ByVal name As String)
        Dim permi As String = ""
        For i = 0 To lista.Count - 1
            If lista.Item(i).formulario = name Then
                Return name
            Else
                permi = ""
            End If
        Next
        Return permi
    End Function

    Sub AlimentaUsuario()
        Try
            Dim ds As New DataSet
            ' The combo box shows nome and yields id as its selected value. Any error is
            ' swallowed, which leaves the combo box unchanged.
            Dim command As New SqlDataAdapter("select nome,id from tb_usuario order by nome", conn)
            command.Fill(ds)
            FrmControleUsuario.cmbUsuario.DataSource = ds.Tables(0).DefaultView
            FrmControleUsuario.cmbUsuario.DisplayMember = "nome"
            FrmControleUsuario.cmbUsuario.ValueMember = "id"

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Changes only the selection column, so the four right columns keep their values.
    ''' </summary>
    Sub MarcarTodos(opcao As Boolean)
        For Each rowGrid As DataGridViewRow In FrmControleUsuario.GridItens.Rows
            If opcao Then
                rowGrid.Cells("seleciona").Value = True
            Else
                rowGrid.Cells("seleciona").Value = False
            End If
        Next
        contaSelecionado()
    End Sub

    Sub DesmarcaTodos()
        For Each rowGrid As DataGridViewRow In FrmControleUsuario.GridItens.Rows
            rowGrid.Cells("seleciona").Value = False
            rowGrid.Cells("incluir").Value = False
            rowGrid.Cells("alterar").Value = False
            rowGrid.Cells("excluir").Value = False
            rowGrid.Cells("pesquisar").Value = False
        Next
        contaSelecionado()
    End Sub
    ''' <summary>
    ''' Counts the rows whose selection cell is True and writes that number to txtQtdeSelecionada.
    ''' </summary>
    Sub contaSelecionado()
        Dim qtde As Integer = 0
        For Each Ob As DataGridViewRow In FrmControleUsuario.GridItens.Rows
            If Ob.Cells("seleciona").Value = True Then
                qtde += 1
            End If
        Next
        FrmControleUsuario.txtQtdeSelecionada.Text = qtde
    End Sub

    Sub contaTotal()
        Dim command As New SqlCommand("select count(id) from tb_formularios", conn)
        Dim qt As New Integer
        ' The count runs only when conn is closed. If conn is already open, txtQtdeTotal keeps its
        ' previous text.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
            FrmControleUsuario.txtQtdeTotal.Text = command.ExecuteScalar
            conn.Close()
        End If
    End Sub

    Function gravar(usuario As Integer)
        Dim msg As String = ""
        Dim incluir As Integer = 0
        Dim Alterar As Integer = 0
        Dim excluir As Integer = 0
        Dim pesquisar As Integer = 0
        ' Unselected rows are skipped entirely, so rights ticked on a row that is not selected are
        ' not saved. Each right is recomputed for every selected row, so values never carry over
        ' from the row before.
        For Each rowGrid As DataGridViewRow In FrmControleUsuario.GridItens.Rows
            Dim id As Integer = 0
            Dim nameForm As String = ""
            Dim textForm As String = ""
            If rowGrid.Cells("seleciona").Value = True Then
                id = rowGrid.Cells("id").Value
                nameForm = rowGrid.Cells("nameForm").Value
                textForm = rowGrid.Cells("textForm").Value
                If rowGrid.Cells("incluir").Value = True Then
                    incluir = 1
                Else
                    incluir = 0
                End If
                If rowGrid.Cells("alterar").Value = True Then
                    Alterar = 1
                Else
                    Alterar = 0
                End If
                If rowGrid.Cells("excluir").Value = True Then
                    excluir = 1
                Else
                    excluir = 0
                End If
                If rowGrid.Cells("pesquisar").Value = True Then
                    pesquisar = 1
                Else
                    pesquisar = 0
                End If
                Dim command As New SqlCommand("", conn)
                command.CommandText = "INSERT INTO tb_controle_formulario VALUES (@id_usuario,@data_inclusao,@id_usuario_liberacao,@nameForm,@incluir,@alterar,@excluir,@pesquisar)"
                command.Parameters.Add("@id_usuario", SqlDbType.Int).Value = usuario
                ' Only the date part of the current time is stored as the inclusion date, and
                ' WkCodUsuario fills the releasing-user field.
                command.Parameters.Add("@data_inclusao", SqlDbType.Date).Value = Now.Date
                command.Parameters.Add("@id_usuario_liberacao", SqlDbType.Int).Value = WkCodUsuario
                command.Parameters.Add("@nameForm", SqlDbType.VarChar).Value = nameForm
                command.Parameters.Add("@incluir", SqlDbType.Int).Value = incluir
                command.Parameters.Add("@alterar", SqlDbType.Int).Value = Alterar
                command.Parameters.Add("@excluir", SqlDbType.Int).Value = excluir
                command.Parameters.Add("@pesquisar", SqlDbType.Int).Value = pesquisar

                ' The connection is opened and closed around each row's insert.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                command.ExecuteNonQuery()
                conn.Close()
                command = Nothing

            End If
        Next
        ' The success message is returned whenever the loop finishes, because a database error
        ' inside the loop is not caught here and passes to the caller.
        status = ""
        msg = "Gravado com sucesso!"
        Return msg
    End Function

    ''' <summary>
    ''' Removes every permission record of the user, but nothing runs if conn is already open.
    ''' </summary>
    Sub deletaDadosUsuario(usuario As Integer)
        Dim command As New SqlCommand("delete from tb_controle_formulario where id_usuario = " & usuario, conn)
        If conn.State = ConnectionState.Closed Then
            conn.Open()
            command.ExecuteNonQuery()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Empties the whole form catalogue, under the same closed-connection condition.
    ''' </summary>
    Sub deletaFormularios()
        Dim command As New SqlCommand("delete from tb_formularios", conn)
        If conn.State = ConnectionState.Closed Then
            conn.Open()
            command.ExecuteNonQuery()
            conn.Close()
        End If
    End Sub

    Sub alimentaGrid()
        Dim ds As New DataSet
        Dim mensagem As String = "select id, nameForm, textForm from tb_formularios"
        Dim command As New SqlDataAdapter(mensagem, conn)
        Dim cb As DataGridViewCheckBoxCell
        Dim id, formulario, nome As DataGridViewCell
        Dim row As Windows.Forms.DataGridViewRow
        command.Fill(ds)
        FrmControleUsuario.GridItens.Rows.Clear()
        ' Cells are added in the order selection checkbox, id, textForm, nameForm. This order must
        ' match the grid's column layout, or the named cells read elsewhere will not line up.
        For Each dr In ds.Tables(0).Rows
            row = New DataGridViewRow()
            cb = New Windows.Forms.DataGridViewCheckBoxCell()
            cb.Value = False
            row.Cells.Add(cb)
            id = New Windows.Forms.DataGridViewTextBoxCell()
            id.Value = dr.Item("id").ToString
            row.Cells.Add(id)
            formulario = New Windows.Forms.DataGridViewTextBoxCell()
            formulario.Value = dr.Item("textForm").ToString
            row.Cells.Add(formulario)
            nome = New Windows.Forms.DataGridViewTextBoxCell()
            nome.Value = dr.Item("nameForm").ToString
            row.Cells.Add(nome)
            FrmControleUsuario.GridItens.Rows.Add(row)
            ' DoEvents lets the window repaint and respond while rows are added one at a time.
            My.Application.DoEvents()
            row = Nothing
        Next
        ' All the new rows start unselected, so the count shown becomes 0.
        contaSelecionado()

    End Sub

    Sub gravaFormularios(name As String, text As String)
        Dim lastid As New Integer
        ' The next id is the current maximum plus one, or 1 when the table is empty, so with a
        ' maximum of 7 the new form gets 8. The query is executed a second time to read that
        ' value.
        Dim command As New SqlCommand("select max(id) from tb_formularios", conn)
        If conn.State = ConnectionState.Closed Then
            conn.Open()
            If IsDBNull(command.ExecuteScalar) Then
                lastid = 1
            Else
                lastid = command.ExecuteScalar + 1
            End If

            conn.Close()
        End If

        ' The insert runs only if conn is closed at this point, and the id is sent as text.
        Dim cmd As New SqlCommand("Insert Into tb_formularios values (@id,@nameForm,@textForm)", conn)
        cmd.Parameters.Add("@id", SqlDbType.VarChar).Value = lastid
        cmd.Parameters.Add("@nameForm", SqlDbType.VarChar).Value = name
        cmd.Parameters.Add("@textForm", SqlDbType.VarChar).Value = text
        If conn.State = ConnectionState.Closed Then
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        End If

    End Sub

End Class
