Imports System.Data.SqlClient

''' <summary>
''' One stored permission row: the form name and four flags. Only a value of exactly 1 counts as
''' granted when carregaPermissoes ticks the grid.
''' </summary>
Public Class ListaForm
    Property formulario As String
    Property incluir As Integer
    Property alterar As Integer
    Property excluir As Integer
    Property pesquisar As Integer
End Class

''' <summary>
''' Drives the user-permission screen through the default FrmControleUsuario instance. alimentaGrid
''' lists every registered form, carregaPermissoes ticks the ones a user already holds, the mark and
''' count helpers keep the selection total current, and gravar writes the ticked rows back. Cells
''' are read and written by column name, so the grid needs the seleciona, id, textForm, nameForm,
''' incluir, alterar, excluir and pesquisar columns.
''' </summary>
Public Class dbControleUsuario

    Dim status As String = ""
    ''' <summary>
    ''' Permissions of the last user passed to carregaPermissoes. VerificaLista searches it, so it
    ''' stays empty until that call.
    ''' </summary>
    Dim lista As New List(Of ListaForm)

    Public Sub carregaPermissoes(usuario As Integer)
        Dim sql As String
        Dim ds As DataSet
        Dim accessForm As ListaForm
        Dim objForms As Object
        ds = New DataSet
        Dim WkIncluir As Integer = 0
        Dim WkAlterar As Integer = 0
        Dim WkExcluir As Integer = 0
        Dim WkPesquisar As Integer = 0

        ' Cleared first so the list holds only this user's rows.
        lista.Clear()
        sql = "select * from tb_controle_formulario where id_usuario = " & usuario
        Dim adapter = New SqlDataAdapter(sql, conn)
        adapter.Fill(ds)

        Dim v_nome As String = ""
        For Each objForms In ds.Tables(0).Rows
            ' A NULL flag counts as 0. Otherwise the value's text is converted to Integer, so a
            ' non-numeric value throws.
            If IsDBNull(objForms("incluir")) Then
                WkIncluir = 0
            Else
                WkIncluir = objForms("incluir").ToString
            End If
            If IsDBNull(objForms("alterar")) Then
                WkAlterar = 0
            Else
                WkAlterar = objForms("alterar").ToString
            End If
            If IsDBNull(objForms("excluir")) Then
                WkExcluir = 0
            Else
                WkExcluir = objForms("excluir").ToString
            End If
            If IsDBNull(objForms("pesquisar")) Then
                WkPesquisar = 0
            Else
                WkPesquisar = objForms("pesquisar").ToString
            End If
            accessForm = New ListaForm
            accessForm.formulario = objForms("nameForm").ToString
            accessForm.incluir = WkIncluir
            accessForm.alterar = WkAlterar
            accessForm.excluir = WkExcluir
            accessForm.pesquisar = WkPesquisar

            lista.Add(accessForm)

        Next

        ' Each grid row is compared with every loaded permission by nameForm. A match ticks
        ' seleciona and sets each flag cell to True only when its value is exactly 1, so a stored
        ' 2 shows unticked. Rows with no match keep what they held, so ticks from a previous user
        ' stay unless the grid was cleared first.
        For Each Row As DataGridViewRow In FrmControleUsuario.GridItens.Rows
            For i = 0 To lista.Count - 1
                If Row.Cells("nameForm").Value = lista(i).formulario Then
                    Row.Cells("seleciona").Value = True


                    If lista(i).incluir = 1 Then
                        Row.Cells("incluir").Value = True
                    Else
                        Row.Cells("incluir").Value = False
                    End If

                    If lista(i).alterar = 1 Then
                        Row.Cells("alterar").Value = True
                    Else
                        Row.Cells("alterar").Value = False
                    End If

                    If lista(i).excluir = 1 Then
                        Row.Cells("excluir").Value = True
                    Else
                        Row.Cells("excluir").Value = False
                    End If

                    If lista(i).pesquisar = 1 Then
                        Row.Cells("pesquisar").Value = True
                    Else
                        Row.Cells("pesquisar").Value = False
                    End If

                Else
                    Dim vr As String = "aqui"
                End If
            Next
        Next


    End Sub

    ''' <summary>
    ''' Returns name when it appears among the loaded forms, stopping at the first match, and an
    ''' empty string otherwise. With an empty list the result is always empty.
    ''' </summary>
    Public Function VerificaLista(name As String)
        Dim resultado As String = ""
        For i = 0 To lista.Count - 1
            If name = lista(i).formulario Then
                Return name
            Else
                resultado = ""
            End If

        Next

        Return resultado

    End Function
    ''' <summary>
    ''' Fills cmbUsuario with users ordered by nome, showing nome and yielding id as SelectedValue.
    ''' Any exception is caught without a message, leaving the combo as it was.
    ''' </summary>
    Public Sub AlimentaUsuario()
        Try
            Dim sql As String
            Dim ds As DataSet
            sql = "select id,nome from tb_usuario order by nome"
            Dim adapter = New SqlDataAdapter(sql, conn)
            ds = New DataSet
            adapter.Fill(ds)

            FrmControleUsuario.cmbUsuario.DataSource = ds.Tables(0).DefaultView
            FrmControleUsuario.cmbUsuario.DisplayMember = "nome"
            FrmControleUsuario.cmbUsuario.ValueMember = "id"


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets only the seleciona column of every row; the four flag cells keep their values.
    ''' </summary>
    Public Sub MarcarTodos(opcao As Boolean)
        For Each Row As DataGridViewRow In FrmControleUsuario.GridItens.Rows
            If opcao = True Then
                Row.Cells("seleciona").Value = True
            Else
                Row.Cells("seleciona").Value = False
            End If


        Next
        contaSelecionado()
    End Sub

    ''' <summary>
    ''' Clears seleciona and all four flags on every row, then refreshes the selected count.
    ''' </summary>
    Public Sub DesmarcaTodos()
        For Each Row As DataGridViewRow In FrmControleUsuario.GridItens.Rows
            Row.Cells("seleciona").Value = False
            Row.Cells("incluir").Value = False
            Row.Cells("alterar").Value = False
            Row.Cells("excluir").Value = False
            Row.Cells("pesquisar").Value = False
        Next
        contaSelecionado()
    End Sub

    ''' <summary>
    ''' Counts the rows with seleciona ticked and shows the number in txtQtdeSelecionada. Marking,
    ''' clearing and reloading the grid all end here.
    ''' </summary>
    Public Sub contaSelecionado()
        Dim qtde As Integer = 0
        For Each Row As DataGridViewRow In FrmControleUsuario.GridItens.Rows
            If Row.Cells("seleciona").Value = True Then
                qtde += 1
            End If
        Next
        FrmControleUsuario.txtQtdeSelecionada.Text = qtde

    End Sub

    ''' <summary>
    ''' Shows the number of rows in tb_formularios in txtQtdeTotal. The query runs only when conn
    ''' starts closed; when conn is already open the box is not updated.
    ''' </summary>
    Public Sub contaTotal()
        Dim CMD = New SqlCommand("select count(id) from tb_formularios", conn)
        Dim num As Integer = 0
        If conn.State = ConnectionState.Closed Then
            conn.Open()
            FrmControleUsuario.txtQtdeTotal.Text = CMD.ExecuteScalar
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Inserts one tb_controle_formulario row for each grid row with seleciona ticked, then returns
    ''' the success text once the loop ends. An error in an insert propagates and leaves the earlier
    ''' rows already written. Existing rows for the user are not removed here; deletaDadosUsuario
    ''' does that.
    ''' </summary>
    Public Function gravar(usuario As Integer) As Object
        Dim incluir As Integer = 0
        Dim alterar As Integer = 0
        Dim excluir As Integer = 0
        Dim pesquisar As Integer = 0


        For Each Row As DataGridViewRow In FrmControleUsuario.GridItens.Rows
            Dim id_Formu As Integer = 0
            Dim nameform As String = ""
            Dim textform As String = ""
            If Row.Cells("seleciona").Value = True Then
                id_Formu = Row.Cells("id").Value
                nameform = Row.Cells("nameForm").Value
                textform = Row.Cells("textForm").Value
                ' A ticked flag becomes 1 and an unticked one 0, so a row saved here reads back
                ' the same through carregaPermissoes.
                If Row.Cells("incluir").Value = True Then
                    incluir = 1
                Else
                    incluir = 0
                End If
                If Row.Cells("alterar").Value = True Then
                    alterar = 1
                Else
                    alterar = 0
                End If
                If Row.Cells("excluir").Value = True Then
                    excluir = 1
                Else
                    excluir = 0
                End If
                If Row.Cells("pesquisar").Value = True Then
                    pesquisar = 1
                Else
                    pesquisar = 0
                End If
                Dim CMD = New SqlCommand("", conn)
                ' No column list is given, so the values must follow the table's column order:
                ' user, inclusion date, WkCodUsuario, form name, then the four flags.
                CMD.CommandText = "INSERT INTO tb_controle_formulario VALUES (@id_usuario,@data_inclusao,@id_usuario_liberacao,@nameForm,@incluir,@alterar,@excluir,@pesquisar)"
                CMD.Parameters.Add("@id_usuario", SqlDbType.Int).Value = usuario
                ' Only the date part of the current time is stored.
                CMD.Parameters.Add("@data_inclusao", SqlDbType.Date).Value = Now.Date
                CMD.Parameters.Add("@id_usuario_liberacao", SqlDbType.Int).Value = WkCodUsuario
                CMD.Parameters.Add("@nameForm", SqlDbType.VarChar).Value = nameform
                CMD.Parameters.Add("@incluir", SqlDbType.Int).Value = incluir
                CMD.Parameters.Add("@alterar", SqlDbType.Int).Value = alterar
                CMD.Parameters.Add("@excluir", SqlDbType.Int).Value = excluir
                CMD.Parameters.Add("@pesquisar", SqlDbType.Int).Value = pesquisar
                ' conn is opened for each row when closed and closed after every insert.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Try
                    CMD.ExecuteNonQuery()
                Finally
                    conn.Close()
                End Try
                CMD = Nothing
            End If
        Next
        status = ""
        Return "Gravado com sucesso!"
    End Function

    ''' <summary>
    ''' Deletes every permission row of the user. It runs only when conn starts closed; otherwise
    ''' nothing is deleted.
    ''' </summary>
    Public Sub deletaDadosUsuario(usuario As Integer)
        Dim CMD = New SqlCommand("delete from tb_controle_formulario where id_usuario = " & usuario, conn)
        If conn.State = ConnectionState.Closed Then
            conn.Open()
            CMD.ExecuteNonQuery()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Empties tb_formularios. Like the user delete, it runs only when conn starts closed.
    ''' </summary>
    Public Sub deletaFormularios()
        Dim CMD = New SqlCommand("delete from tb_formularios", conn)
        If conn.State = ConnectionState.Closed Then
            conn.Open()
            CMD.ExecuteNonQuery()
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from tb_formularios with every row unticked, then refreshes the count.
    ''' </summary>
    Public Sub alimentaGrid()
        Dim sql As String
        Dim ck As DataGridViewCheckBoxCell
        Dim ds As DataSet
        ds = New DataSet

        sql = "select id, nameForm, textForm from tb_formularios"
        Dim adapter = New SqlDataAdapter(sql, conn)
        adapter.Fill(ds)

        FrmControleUsuario.GridItens.Rows.Clear()

        For Each row As DataRow In ds.Tables(0).Rows
            Dim gridRow = New DataGridViewRow

            ck = New DataGridViewCheckBoxCell
            ck.Value = False

            ' Cells are added by position: checkbox, id, textForm, nameForm. The grid's first four
            ' columns must be in that order for the named lookups elsewhere to find these values.
            gridRow.Cells.Add(ck)

            Dim cell As DataGridViewCell

            cell = New DataGridViewTextBoxCell
            cell.Value = row.Item("id").ToString()
            gridRow.cells.add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = row.Item("textForm").ToString()
            gridRow.cells.add(cell)

            cell = New DataGridViewTextBoxCell
            cell.Value = row.Item("nameForm").ToString()
            gridRow.cells.add(cell)

            FrmControleUsuario.GridItens.Rows.Add(gridRow)

            ' Lets the window repaint and handle input while rows are added one at a time.
            My.Application.DoEvents()

            gridRow = Nothing
        Next
        contaSelecionado()
    End Sub

    ''' <summary>
    ''' Adds a form whose id is one above the current maximum, or 1 when the table is empty; a
    ''' maximum of 7, for example, gives 8.
    ''' </summary>
    Public Sub gravaFormularios(name As String, text As String)
        Dim CMD = New SqlCommand("select max(id) from tb_formularios", conn)
        Dim num As Integer = 0
        ' Both the id lookup and the insert run only when conn starts closed. When conn is already
        ' open, num stays 0 and no row is inserted.
        If conn.State = ConnectionState.Closed Then
            conn.Open()

            If IsDBNull(CMD.ExecuteScalar) Then
                num = 1

            Else
                ' The max query runs a second time here to get the value to increment.
                num = CMD.ExecuteScalar + 1
            End If
            conn.Close()
        End If
        Dim CMD1 = New SqlCommand("Insert Into tb_formularios values (@id,@nameForm,@textForm)", conn)
        CMD1.Parameters.Add("@id", SqlDbType.VarChar).Value = num
        CMD1.Parameters.Add("@nameForm", SqlDbType.VarChar).Value = name
        CMD1.Parameters.Add("@textForm", SqlDbType.VarChar).Value = text

        If conn.State = ConnectionState.Closed Then
            conn.Open()
            CMD1.ExecuteNonQuery()
            conn.Close()
        End If
    End Sub

End Class


''' <summary>
''' Pairs a menu's name and path with a Liberado flag.
''' </summary>
Public Class MenuPermissaoItem
    Property MenuName As String
    Property MenuPath As String
    Property Liberado As Boolean
End Class
