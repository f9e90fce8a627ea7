' Backs the water consumption query form: it fills the taxpayer combo, checks that a taxpayer or
' connection record exists, lists a taxpayer's connections with their street address, and loads
' one year's meter readings into the grid with consumption and a running average. Each count query
' opens conn only when it is closed and closes it straight after, while the data adapters open and
' close it themselves during Fill. ConsultaConsumo takes its starting reading from
' ConsumoAnterior, and BuscaCadastroContribuinte calls BuscaLogradouro once per connection row.
' Failures surface as "Erro", an empty string, zero or a message box, depending on the method.
Imports System.Data.SqlClient
Public Class dbAguaConsConsumo
    Public Sub Limpar()
        FrmAguaConsConsumo.TxtContribuinte.Text = ""
        FrmAguaConsConsumo.CmbContribuinte.SelectedValue = -1
        FrmAguaConsConsumo.TxtCadastro.Text = ""
        FrmAguaConsConsumo.TxtExercicio.Text = ""
        FrmAguaConsConsumo.GridItens.Rows.Clear()
    End Sub
    Public Sub AlimentaContribuinte()
        Try
            ' Only taxpayers without dt_exclusao are listed, sorted by name. If the query
            ' fails, a message is shown and the combo keeps its previous contents.
            Dim adapter As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet()
            adapter.Fill(ds)
            FrmAguaConsConsumo.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmAguaConsConsumo.CmbContribuinte.DisplayMember = "nome"
            FrmAguaConsConsumo.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try

    End Sub
    ''' <summary>
    ''' Returns "Erro" when no taxpayer row has this codigo and an empty string otherwise; with no
    ''' declared type the result is an Object.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)
        Dim cmCommand As New SqlCommand("", conn)
        cmCommand.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmCommand.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim recordCount2 As Integer = cmCommand.ExecuteScalar
        conn.Close()
        If recordCount2 = 0 Then Return "Erro"

        Return ""
    End Function
    ''' <summary>
    ''' Works in two steps: a count that returns "Erro" for an unknown connection number, then a
    ''' parameterised read whose first row supplies the owning taxpayer code. The Else branch
    ''' returns "Erro" only if no row comes back on the second query after the count found one.
    ''' </summary>
    Public Function BuscaCadastro(ByVal cadastro As Double)
        Dim cmCommand As New SqlCommand("", conn)
        cmCommand.CommandText = "Select count(*) from tb_cadlig_agua where cadastro = " & cadastro
        cmCommand.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim recordCount2 As Integer = cmCommand.ExecuteScalar
        conn.Close()
        If recordCount2 = 0 Then Return "Erro"

        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 = True Then
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            Return dr("contribuinte")
        Else
            Return "Erro"
        End If
    End Function
    ''' <summary>
    ''' Returns silently when the taxpayer owns no connection; otherwise it appends one list entry
    ''' per connection to ListaCadastros and never clears that list first.
    ''' </summary>
    Public Sub BuscaCadastroContribuinte(ByVal contribuinte As Double)
        Dim cmCommand As New SqlCommand("", conn)
        cmCommand.CommandText = "Select count(*) from tb_cadlig_agua where contribuinte = " & contribuinte
        cmCommand.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim recordCount2 As Integer = cmCommand.ExecuteScalar
        conn.Close()
        If recordCount2 = 0 Then Return
        Dim nomelogra As String = ""
        Dim numcadlog As String = ""

        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadlig_agua where contribuinte = @contribuinte", conn)
        da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 = True Then
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Only the first connection found is copied to TxtCadastro, and only while the box
                ' is still empty, so a number already there is kept.
                If FrmAguaConsConsumo.TxtCadastro.Text = "" Then
                    FrmAguaConsConsumo.TxtCadastro.Text = dr("cadastro")
                End If
                nomelogra = BuscaLogradouro(dr("cod_logradouro"))
                numcadlog = nomelogra
                ' The house number is appended only when present, so an entry reads the cadastro,
                ' " - ", the street name and then, for example, ", 45".
                If IsDBNull(dr("numero")) = False = True Then numcadlog = numcadlog & ", " & dr("numero")
                FrmAguaConsConsumo.ListaCadastros.Items.Add(dr("cadastro") & " - " & numcadlog)
            Next
        Else
            Return
        End If
        Return
    End Sub
    ''' <summary>
    ''' Returns the street name, or an empty string when the code has no row without dt_exclusao
    ''' (Rows(0) then throws and the Catch answers) or the name is null.
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim retorno As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            If IsDBNull(dr("nome")) = False = True Then retorno = dr("nome").ToString

            Return retorno
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Reads the last reading of the year before exercicio, taking the highest mes. With no such
    ''' row ExecuteScalar gives Nothing, which becomes 0 in the Integer, and any error also returns
    ''' 0; ConsultaConsumo treats 0 as having no previous reading.
    ''' </summary>
    Public Function ConsumoAnterior(ByVal exercicio As Integer, ByVal cadastro As Double)
        Try
            exercicio = exercicio - 1
            Dim cmCommand As New SqlCommand("", conn)
            cmCommand.CommandText = "Select top 1 leitura from tb_cadleitura_agua where exercicio = " & exercicio & " and cadastro = " & cadastro & " order by mes desc"
            cmCommand.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim consumo As Integer = cmCommand.ExecuteScalar
            conn.Close()

            Return consumo
        Catch ex As Exception
            Return 0
        End Try

    End Function
    Public Sub ConsultaConsumo(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal consumogravado As Boolean)
        Dim totalleitura As Integer = 0
        Dim qtd As Integer = 0
        Dim media As Integer = 0
        Dim leiturant As Integer = ConsumoAnterior(exercicio, cadastro)
        Dim consumo As Integer = 0
        Dim cell As DataGridViewCell
        Dim ds As New DataSet
        Dim sqlSTR As String = "Select * from tb_cadleitura_agua where exercicio = @exercicio and cadastro=@cadastro "

        ' Months come back in ascending order, which the month-to-month differences below depend
        ' on.
        sqlSTR = sqlSTR & " order by exercicio,mes"
        Try
            Dim da As New SqlClient.SqlDataAdapter(sqlSTR, conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(ds)
            FrmAguaConsConsumo.GridItens.Rows.Clear()
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim rowToAdd As New DataGridViewRow
                cell = New DataGridViewTextBoxCell
                cell.Value = dr("cadastro").ToString
                rowToAdd.Cells.Add(cell)

                cell = New DataGridViewTextBoxCell
                cell.Value = dr("exercicio").ToString
                rowToAdd.Cells.Add(cell)

                cell = New DataGridViewTextBoxCell
                cell.Value = dr("mes").ToString
                rowToAdd.Cells.Add(cell)

                cell = New DataGridViewTextBoxCell
                cell.Value = dr("leitura").ToString
                rowToAdd.Cells.Add(cell)
                ' When consumption is not taken as stored, it is this reading minus the one before
                ' it: if the previous year ended at 100 and this year reads 120 then 135, the rows
                ' show 20 and 15. With no previous reading (0) the row's stored consumo is used
                ' and its reading becomes the base for the next month.
                If consumogravado = False Then
                    If leiturant = 0 Then
                        consumo = dr("consumo").ToString
                        leiturant = dr("leitura").ToString
                    Else
                        consumo = dr("leitura").ToString - leiturant
                        leiturant = dr("leitura").ToString
                    End If
                Else
                    consumo = dr("consumo").ToString
                End If
                cell = New DataGridViewTextBoxCell
                cell.Value = consumo
                rowToAdd.Cells.Add(cell)

                totalleitura = totalleitura + consumo
                qtd = qtd + 1
                ' Running average over the rows so far; the Double quotient is rounded into the
                ' Integer, so 20 and 15 give 35 / 2 = 17.5, stored as 18.
                media = totalleitura / qtd

                cell = New DataGridViewTextBoxCell
                cell.Value = media
                rowToAdd.Cells.Add(cell)

                cell = New DataGridViewTextBoxCell
                If IsDBNull(dr("codigo_anormalidade").ToString) = False Then
                    cell.Value = dr("codigo_anormalidade").ToString
                Else
                    cell.Value = ""
                End If
                rowToAdd.Cells.Add(cell)

                FrmAguaConsConsumo.GridItens.Rows.Add(rowToAdd)
                ' Lets the form repaint while the rows are added one at a time.
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub
End Class
