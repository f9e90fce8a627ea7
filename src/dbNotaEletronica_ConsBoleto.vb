Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports System.Windows.Forms

''' <summary>
''' Every member here works directly on the FrmNotaEletronica_ConsBoleto default form instance and
''' the shared connection conn. The query methods take the target grid as a parameter, but the
''' filter controls and the combo are always reached through the form.
''' </summary>
Public Class dbNotaEletronica_ConsBoleto
    ''' <summary>
    ''' Resets the filters to an empty CPF/CNPJ and no selected taxpayer, and sets both ends of the
    ''' due-date range to today.
    ''' </summary>
    Public Sub Limpar()
        FrmNotaEletronica_ConsBoleto.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_ConsBoleto.CmbCadFiscal.SelectedIndex = -1
        FrmNotaEletronica_ConsBoleto.TxtDataIni.Value = Today
        FrmNotaEletronica_ConsBoleto.TxtDataFin.Value = Today

        ' Removing the columns drops the previous result layout; the next bind of a DataSet
        ' generates the columns again.
        FrmNotaEletronica_ConsBoleto.DataGridView1.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no tb_cadastro_fiscal row has this cpfcnpj and an empty string when at
    ''' least one does. A Nothing argument is searched as the empty string. The function has no
    ''' declared type, so callers receive the string as Object.
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim comand = New SqlCommand("", conn)
        comand.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        comand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        comand.Connection = conn
        ' Opens conn only if it is closed, but always closes it afterwards, even when it was
        ' already open before the call.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim x As Integer
        Try
            x = comand.ExecuteScalar()
        Finally
            conn.Close()
        End Try
        If x = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    Public Sub AlimentaCadastroFiscal()
        ' Any failure is swallowed, which leaves the combo with whatever binding it had before.
        Try
            ' Only taxpayers flagged notaeletronica = 'Sim' are listed, sorted by name. Fill opens
            ' and closes conn itself when it is closed.
            Dim da As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet()
            da.Fill(ds)
            FrmNotaEletronica_ConsBoleto.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_ConsBoleto.CmbCadFiscal.DisplayMember = "razaosocial"
            ' With cpfcnpj as ValueMember, the combo's SelectedValue is the same key that
            ' AlimentaGrid filters on.
            FrmNotaEletronica_ConsBoleto.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lists payment slips whose vencimento_guia falls in the given range. It lists them for one
    ''' taxpayer, or for all taxpayers when cpfcnpj is empty.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal cpfcnpj As String, ByVal datainicial As DateTime, ByVal datafinal As DateTime)
        Try
            Dim ds As New DataSet
            Dim queryString As String

            ' The two queries are identical except for the cpfcnpj filter. The LEFT JOIN keeps
            ' slips whose taxpayer is missing from tb_cadastro_fiscal, showing them with an empty
            ' Razão Social. A tipo outside 1 to 4 comes back as NULL.
            If cpfcnpj = "" Then
                queryString = "SELECT dbo.tb_notaeletronica_boletos.cpfcnpj, dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_notaeletronica_boletos.vencimento_guia, " &
                            "dbo.tb_notaeletronica_boletos.valor, dbo.tb_notaeletronica_boletos.periodo_ini, dbo.tb_notaeletronica_boletos.periodo_fim, " &
                            "dbo.tb_notaeletronica_boletos.nossonumero, dbo.tb_notaeletronica_boletos.parcela, dbo.tb_notaeletronica_boletos.data_extorno, " &
                            "( CASE dbo.tb_notaeletronica_boletos.tipo WHEN 1 THEN '1 - Notas Emitidas' WHEN 2 THEN '2 - Tomador Serviços' WHEN 3 THEN '3 - Empresa Fora' WHEN 4 THEN '4 - Declarados' END ) AS tipo " &
                            "FROM dbo.tb_notaeletronica_boletos LEFT JOIN dbo.tb_cadastro_fiscal ON dbo.tb_notaeletronica_boletos.cpfcnpj = dbo.tb_cadastro_fiscal.cpfcnpj " &
                            "WHERE (dbo.tb_notaeletronica_boletos.vencimento_guia BETWEEN @dataini AND @datafin)"
            Else
                queryString = "SELECT dbo.tb_notaeletronica_boletos.cpfcnpj, dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_notaeletronica_boletos.vencimento_guia, " &
                            "dbo.tb_notaeletronica_boletos.valor, dbo.tb_notaeletronica_boletos.periodo_ini, dbo.tb_notaeletronica_boletos.periodo_fim, " &
                            "dbo.tb_notaeletronica_boletos.nossonumero, dbo.tb_notaeletronica_boletos.parcela, dbo.tb_notaeletronica_boletos.data_extorno, " &
                            "( CASE dbo.tb_notaeletronica_boletos.tipo WHEN 1 THEN '1 - Notas Emitidas' WHEN 2 THEN '2 - Tomador Serviços' WHEN 3 THEN '3 - Empresa Fora' WHEN 4 THEN '4 - Declarados' END ) AS tipo " &
                            "FROM dbo.tb_notaeletronica_boletos LEFT JOIN dbo.tb_cadastro_fiscal ON dbo.tb_notaeletronica_boletos.cpfcnpj = dbo.tb_cadastro_fiscal.cpfcnpj " &
                            "WHERE (dbo.tb_notaeletronica_boletos.cpfcnpj = @cpfcnpj) AND (dbo.tb_notaeletronica_boletos.vencimento_guia BETWEEN @dataini AND @datafin)"
            End If

            Dim commandsql As SqlCommand = New SqlCommand(queryString, conn)
            Try
                ' Open is unconditional, so it throws if conn is already open, and that failure
                ' takes the MsgBox path below.
                conn.Open()
                ' BETWEEN is inclusive and the Date type drops the time of day, so a range with
                ' both ends on the same day returns every slip due that day.
                commandsql.Parameters.Add("dataini", SqlDbType.Date).Value = datainicial
                commandsql.Parameters.Add("datafin", SqlDbType.Date).Value = datafinal
                ' The cpfcnpj parameter is added only for the filtered query, matching the branch
                ' chosen above.
                If cpfcnpj <> "" Then
                    commandsql.Parameters.Add("cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
                End If
                Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(commandsql)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch myerror As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & myerror.Message)
            Catch ex As Exception
                ' After a connection or query error the message is shown and ds has no tables.
                ' ds.Tables(0) below then throws, and the outer Catch silently leaves the grid as
                ' it was.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                commandsql.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            ' Column indexes follow the order of the SELECT list, so adding or reordering selected
            ' columns means updating these headers and widths.
            grid.Columns(0).HeaderText = "CPF/CNPJ"
            grid.Columns(1).HeaderText = "Razão Social"
            grid.Columns(2).HeaderText = "Venc. Guia"
            grid.Columns(3).HeaderText = "Valor"
            grid.Columns(4).HeaderText = "Período Ini."
            grid.Columns(5).HeaderText = "Período Fim"
            grid.Columns(6).HeaderText = "Nosso Número"
            grid.Columns(7).HeaderText = "Parcela"
            grid.Columns(8).HeaderText = "Data Extorno"
            grid.Columns(9).HeaderText = "Tipo"
            grid.Columns(0).Width = 100
            grid.Columns(1).Width = 250
            grid.Columns(2).Width = 100
            grid.Columns(3).Width = 100
            grid.Columns(4).Width = 100
            grid.Columns(5).Width = 100
            grid.Columns(6).Width = 100
            grid.Columns(7).Width = 60
            grid.Columns(8).Width = 100
            grid.Columns(9).Width = 120
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows the invoices billed under one slip, matched by its nosso_numero. When nothing matches,
    ''' the grid is bound to an empty table with these headers.
    ''' </summary>
    Public Sub CarregaDetalheBoleto(ByVal grid As DataGridView, ByVal nosso_numero As Integer)
        ' Errors are shown and the grid is cleared, so no previous slip's invoices remain.
        Try
            Dim ds As New DataSet

            Dim queryString As String

            queryString =
                        "SELECT dbo.tb_notaeletronica_notas_faturadas.cpfcnpj, dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_notaeletronica_notas_faturadas.nota, " &
                        "dbo.tb_notaeletronica_notas_faturadas.numero_controle " &
                        "FROM dbo.tb_notaeletronica_notas_faturadas LEFT JOIN dbo.tb_cadastro_fiscal ON dbo.tb_notaeletronica_notas_faturadas.cpfcnpj = dbo.tb_cadastro_fiscal.cpfcnpj " &
                        "WHERE dbo.tb_notaeletronica_notas_faturadas.nosso_numero = @nosso_numero"


            ' Fill opens and closes conn on its own when it is closed, so no explicit Open is
            ' needed here.
            Dim da As New SqlClient.SqlDataAdapter(queryString, conn)

            da.SelectCommand.Parameters.Add("@nosso_numero", SqlDbType.Int).Value = nosso_numero

            da.Fill(ds)

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.RowHeadersVisible = False

            grid.Columns(0).HeaderText = "CPF/CNPJ"
            grid.Columns(1).HeaderText = "Razão Social"
            grid.Columns(2).HeaderText = "Nº Nota"
            grid.Columns(3).HeaderText = "Nº Controle"

            grid.Columns(0).Width = 100
            grid.Columns(1).Width = 220
            grid.Columns(2).Width = 90
            grid.Columns(3).Width = 90
            ' Fill mode lets the last column take any spare width of the grid.
            grid.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Catch ex As Exception
            grid.DataSource = Nothing
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
