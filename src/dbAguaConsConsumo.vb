Imports System.Data.SqlClient
Imports System.Windows.Forms
''' <summary>
''' Backs the water-consumption inquiry form: it fills the taxpayer combo, checks that a taxpayer or
''' connection exists, lists a taxpayer's connections with their street address, and loads a year's
''' meter readings into the grid. Every query goes through the shared connection conn, which the
''' methods open only when it is closed and close again after reading.
''' </summary>
Public Class dbAguaConsConsumo

    ''' <summary>
    ''' Resets the inquiry form to its empty state: taxpayer code, combo selection, connection
    ''' number and year are cleared and all grid rows are removed.
    ''' </summary>
    Public Sub Limpar()
        With FrmAguaConsConsumo
            .TxtContribuinte.Text = ""
            .CmbContribuinte.SelectedValue = -1
            .TxtCadastro.Text = ""
            .TxtExercicio.Text = ""
            .GridItens.Rows.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Binds every taxpayer without a deletion date, sorted by name, to the combo, showing nome and
    ''' returning codigo as the value. Any failure shows a message, and the combo keeps whatever it
    ''' held before.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim dt As DataSet
            Dim da As SqlDataAdapter
            da = New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            dt = New DataSet
            da.Fill(dt)

            With FrmAguaConsConsumo
                .CmbContribuinte.DataSource = dt.Tables(0).DefaultView
                .CmbContribuinte.DisplayMember = "nome"
                .CmbContribuinte.ValueMember = "codigo"
            End With

        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no taxpayer has this code and an empty string when one or more do, so
    ''' callers test the result against "Erro" rather than a Boolean.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)
        Dim Cmd As SqlCommand
        Dim registros As Integer = 0
        Cmd = New SqlCommand("", conn)
        Cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        Cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        Cmd.Connection = conn
        'run the query
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        registros = Cmd.ExecuteScalar
        conn.Close()
        If registros = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Counts first so that an unknown connection number returns "Erro" without loading any rows;
    ''' otherwise it returns the contribuinte column of the first matching connection row.
    ''' </summary>
    Public Function BuscaCadastro(ByVal cadastro As Double)
        Dim Cmd As SqlCommand
        Dim registros As Integer = 0
        Cmd = New SqlCommand("", conn)
        Cmd.CommandText = "Select count(*) from tb_cadlig_agua where cadastro = @cadastro"
        Cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Cmd.Connection = conn
        'run the query
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        registros = Cmd.ExecuteScalar
        conn.Close()
        If registros = 0 Then
            Return "Erro"
        Else
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            Dim vrw As DataRow

            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            da.Fill(dt)
            If dt.Tables(0).Rows.Count > 0 Then
                vrw = dt.Tables(0).Rows(0)
                Return vrw("contribuinte")
            Else
                Return "Erro"
            End If
        End If
    End Function

    ''' <summary>
    ''' Lists every water connection owned by the taxpayer in ListaCadastros as "connection -
    ''' street, number", for example connection 1020 on street "X" number 45 gives "1020 - X, 45".
    ''' When the taxpayer has no connections it returns without touching the form.
    ''' </summary>
    Public Sub BuscaCadastroContribuinte(ByVal contribuinte As Double)
        Dim Cmd As SqlCommand
        Dim dt As DataSet
        Dim da As SqlDataAdapter
        Dim registros As Integer = 0
        Dim LogCad, logNum As String
        LogCad = ""
        logNum = ""
        Cmd = New SqlCommand("", conn)
        Cmd.CommandText = "Select count(*) from tb_cadlig_agua where contribuinte = @contribuinte"
        Cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        Cmd.Connection = conn
        'run the query
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        registros = Cmd.ExecuteScalar
        conn.Close()
        If registros = 0 Then
            Exit Sub
        Else
            dt = New DataSet
            da = New SqlDataAdapter("Select * from tb_cadlig_agua where contribuinte = @contribuinte", conn)
            Dim vrw As DataRow
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte

            da.Fill(dt)
            If dt.Tables(0).Rows.Count > 0 Then
                For Each vrw In dt.Tables(0).Rows
                    ' Only the first connection fills TxtCadastro, and only if the user has not
                    ' typed one already.
                    If FrmAguaConsConsumo.TxtCadastro.Text = "" Then
                        FrmAguaConsConsumo.TxtCadastro.Text = vrw("cadastro")
                    End If
                    ' An unknown or deleted street code comes back as an empty string, so the item
                    ' then starts with " - ".
                    LogCad = BuscaLogradouro(vrw("cod_logradouro"))
                    logNum = LogCad
                    If Not IsDBNull(vrw("numero")) Then
                        logNum = logNum & ", " & vrw("numero")
                    End If
                    FrmAguaConsConsumo.ListaCadastros.Items.Add(vrw("cadastro") & " - " & logNum)
                Next
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the street name for a code, or "" when the name is null, or when no non-deleted
    ''' street matches (Rows(0) then throws and the catch returns "").
    ''' </summary>
    Public Function BuscaLogradouro(ByVal codigo As Integer)
        Dim logradouro As String = ""
        Try
            Dim dt As New DataSet

            Dim da As New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            Dim vrw As DataRow
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo

            da.Fill(dt)
            vrw = dt.Tables(0).Rows(0)
            If Not IsDBNull(vrw("nome")) Then
                logradouro = vrw("nome").ToString
            End If

            Return logradouro
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Gives the last meter reading of the previous year, which ConsultaConsumo uses as the
    ''' starting point for the first month's consumption.
    ''' </summary>
    Public Function ConsumoAnterior(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim registros As Integer = 0
        Dim Cmd As SqlCommand
        Try
            ' The highest mes of exercicio minus one is taken, so for 2020 this is the last
            ' reading recorded in 2019.
            exercicio = exercicio - 1
            Cmd = New SqlCommand("", conn)
            Cmd.CommandText = "Select top 1 leitura from tb_cadleitura_agua where exercicio = @exercicio and cadastro = @cadastro order by mes desc"
            Cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' With no reading that year ExecuteScalar yields Nothing, which converts to 0; any
            ' error also returns 0.
            registros = Cmd.ExecuteScalar
            conn.Close()
            Return registros
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Fills GridItens with one row per monthly reading of the connection in the year, in month
    ''' order, adding consumption, the running average and the anomaly code. consumogravado chooses
    ''' between showing the stored consumo and recomputing it from successive readings.
    ''' </summary>
    Public Sub ConsultaConsumo(ByVal exercicio As Integer, ByVal cadastro As Double, ByVal consumogravado As Boolean)
        Dim total As Integer = 0
        Dim QtdMeses As Integer = 0, Media As Integer = 0
        ' Read before the grid is loaded so the first month can be measured against the previous
        ' year's closing reading.
        Dim leituraAnt As Integer = ConsumoAnterior(exercicio, cadastro)
        Dim consumoAtual As Integer = 0
        Dim row As DataGridViewRow
        Dim myCell As DataGridViewCell, cell1 As DataGridViewCell, cell2 As DataGridViewCell, _
        cell3 As DataGridViewCell, cell4 As DataGridViewCell, cell5 As DataGridViewCell, cell6 As DataGridViewCell
        Dim dado As DataSet
        Dim sql As String
        Dim da As SqlDataAdapter
        sql = "Select * from tb_cadleitura_agua where exercicio = @exercicio and cadastro=@cadastro "

        sql = sql & " order by exercicio,mes"
        Try
            da = New SqlDataAdapter(sql, conn)
            dado = New DataSet
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.Fill(dado)
            FrmAguaConsConsumo.GridItens.Rows.Clear()

            Dim vrw As DataRow
            For Each vrw In dado.Tables(0).Rows
                ' preenchendo Grade de Itens
                row = New DataGridViewRow()

                myCell = New DataGridViewTextBoxCell()
                myCell.Value = vrw("cadastro").ToString
                row.Cells.Add(myCell)

                cell1 = New DataGridViewTextBoxCell()
                cell1.Value = vrw("exercicio").ToString
                row.Cells.Add(cell1)

                cell2 = New DataGridViewTextBoxCell()
                cell2.Value = vrw("mes").ToString
                row.Cells.Add(cell2)

                cell3 = New DataGridViewTextBoxCell()
                cell3.Value = vrw("leitura").ToString
                row.Cells.Add(cell3)

                ' Recomputed consumption is the reading minus the one before it. Example: previous
                ' year closes at 1200, January reads 1215 and February 1238, giving 15 and then
                ' 23.
                If Not consumogravado Then
                    ' Without a prior reading there is no baseline, so the first month shows its
                    ' stored consumo and its reading becomes the baseline for the next month.
                    If leituraAnt = 0 Then
                        consumoAtual = vrw("consumo").ToString
                        leituraAnt = vrw("leitura").ToString
                    Else
                        consumoAtual = vrw("leitura").ToString - leituraAnt
                        leituraAnt = vrw("leitura").ToString
                    End If
                Else
                    consumoAtual = vrw("consumo").ToString
                End If

                cell4 = New DataGridViewTextBoxCell
                cell4.Value = consumoAtual
                row.Cells.Add(cell4)

                total = total + consumoAtual
                QtdMeses = QtdMeses + 1

                ' The average covers every month shown so far. With 15 and 23 it is 38 / 2 = 19;
                ' assigning to an Integer rounds half to even, so 25 / 2 shows 12.
                Media = total / QtdMeses

                cell5 = New DataGridViewTextBoxCell()
                cell5.Value = Media
                row.Cells.Add(cell5)

                cell6 = New DataGridViewTextBoxCell


                If Not IsDBNull(vrw("codigo_anormalidade").ToString) Then
                    cell6.Value = vrw("codigo_anormalidade").ToString
                Else
                    cell6.Value = ""
                End If
                row.Cells.Add(cell6)

                FrmAguaConsConsumo.GridItens.Rows.Add(row)
                ' Lets the form repaint between rows while a long year loads.
                My.Application.DoEvents()
                row = Nothing
13:
            Next vrw

        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try

    End Sub

End Class
