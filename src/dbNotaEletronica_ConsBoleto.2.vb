' Supports the electronic-invoice slip inquiry screen FrmNotaEletronica_ConsBoleto. The combo
' lists fiscal registrations enabled for electronic invoices. AlimentaGrid lists slips due within
' a date range, either for all taxpayers or for one CPF/CNPJ, and CarregaDetalheBoleto lists the
' invoices behind one slip. BuscaCadastroFiscal reports whether a CPF/CNPJ is registered. The data
' methods read through conn and write straight into the form's controls or into the grid passed
' in.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports Arrecadacao.CadSis


Public Class dbNotaEletronica_ConsBoleto

    Public Sub Limpar()
        FrmNotaEletronica_ConsBoleto.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_ConsBoleto.CmbCadFiscal.SelectedIndex = -1
        FrmNotaEletronica_ConsBoleto.TxtDataIni.Value = Today
        FrmNotaEletronica_ConsBoleto.TxtDataFin.Value = Today
        FrmNotaEletronica_ConsBoleto.DataGridView1.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no tb_cadastro_fiscal row has that cpfcnpj and "" otherwise; Nothing is
    ''' searched as an empty string. The Finally closes conn even when the query throws, and the
    ''' exception still reaches the caller.
    ''' </summary>
    Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)

        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))
        cmd.Connection = conn
        If (conn.State = ConnectionState.Closed) Then conn.Open()
        Dim Buscou As Integer
        Try
            Buscou = cmd.ExecuteScalar()
        Finally
            conn.Close()
        End Try

        If Buscou = 0 Then
            Return "Erro"
        End If
        Return ""
    End Function
    Public Sub AlimentaCadastroFiscal()
        Try
            ' Only registrations with notaeletronica = 'Sim' are offered, sorted by razão social,
            ' with the CPF/CNPJ as the value. Load errors are swallowed.
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet()
            da.Fill(ds)
            FrmNotaEletronica_ConsBoleto.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_ConsBoleto.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_ConsBoleto.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Both queries return the same columns and filter on the same vencimento_guia range; BETWEEN
    ''' includes both ends, so a range of 01/03 to 31/03 takes slips due on either day. The LEFT
    ''' JOIN keeps slips whose CPF/CNPJ has no fiscal registration, with razaosocial null.
    ''' </summary>
    Public Sub AlimentaGrid(grid As DataGridView, cpfcnpj As String, datainicial As Date, datafinal As Date)
        Try
            Dim ds As New DataSet
            Dim sql As String = ""
            ' An empty cpfcnpj lists the slips of every taxpayer; otherwise only slips for that
            ' CPF/CNPJ are listed.
            If cpfcnpj = "" Then
                ' tipo codes 1 to 4 become labels, and any other code comes out as null.
                sql = "SELECT dbo.tb_notaeletronica_boletos.cpfcnpj, dbo.tb_cadastro_fiscal.razaosocial, " & _
                "dbo.tb_notaeletronica_boletos.vencimento_guia, " & _
                "dbo.tb_notaeletronica_boletos.valor, " & _
                "dbo.tb_notaeletronica_boletos.periodo_ini, " & _
                "dbo.tb_notaeletronica_boletos.periodo_fim, " & _
                                "dbo.tb_notaeletronica_boletos.nossonumero, " & _
                "dbo.tb_notaeletronica_boletos.parcela, " & _
                "dbo.tb_notaeletronica_boletos.data_extorno, " & _
                "( " & _
                "	CASE dbo.tb_notaeletronica_boletos.tipo " & _
                "	WHEN 1 THEN '1 - Notas Emitidas' " & _
                "	WHEN 2 THEN '2 - Tomador Serviços' " & _
                "	WHEN 3 THEN '3 - Empresa Fora' " & _
                "	WHEN 4 THEN '4 - Declarados' " & _
                "	END " & _
                ") AS tipo " & _
                "FROM " & _
                "dbo.tb_notaeletronica_boletos " & _
                "LEFT JOIN dbo.tb_cadastro_fiscal ON dbo.tb_notaeletronica_boletos.cpfcnpj = dbo.tb_cadastro_fiscal.cpfcnpj " & _
                "WHERE " & _
                "(dbo.tb_notaeletronica_boletos.vencimento_guia BETWEEN @dataini AND @datafin) "
            Else
                sql = "SELECT dbo.tb_notaeletronica_boletos.cpfcnpj, dbo.tb_cadastro_fiscal.razaosocial, " & _
                "dbo.tb_notaeletronica_boletos.vencimento_guia, " & _
                "dbo.tb_notaeletronica_boletos.valor, " & _
                "dbo.tb_notaeletronica_boletos.periodo_ini, " & _
                "dbo.tb_notaeletronica_boletos.periodo_fim, " & _
                "dbo.tb_notaeletronica_boletos.nossonumero, " & _
                "dbo.tb_notaeletronica_boletos.parcela, " & _
                "dbo.tb_notaeletronica_boletos.data_extorno, " & _
                "( " & _
                "	CASE dbo.tb_notaeletronica_boletos.tipo " & _
                "	WHEN 1 THEN '1 - Notas Emitidas' " & _
                "	WHEN 2 THEN '2 - Tomador Serviços' " & _
                "	WHEN 3 THEN '3 - Empresa Fora' " & _
                "	WHEN 4 THEN '4 - Declarados' " & _
                "	END " & _
                ") AS tipo " & _
                "FROM " & _
                "dbo.tb_notaeletronica_boletos " & _
                "LEFT JOIN dbo.tb_cadastro_fiscal ON dbo.tb_notaeletronica_boletos.cpfcnpj = dbo.tb_cadastro_fiscal.cpfcnpj " & _
                "WHERE " & _
                "(dbo.tb_notaeletronica_boletos.cpfcnpj = @cpfcnpj) AND (dbo.tb_notaeletronica_boletos.vencimento_guia BETWEEN @dataini AND @datafin) "
            End If
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            Try
                conn.Open()
                cmd.Parameters.Add("dataini", SqlDbType.Date).Value = datainicial
                cmd.Parameters.Add("datafin", SqlDbType.Date).Value = datafinal
                ' The cpfcnpj parameter is added only for the filtered query, typed as VarChar of
                ' length 14.
                If cpfcnpj <> "" Then
                    cmd.Parameters.Add("cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
                End If
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                ' With constraints off, the fill does not enforce keys or nullability on the
                ' joined result.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            ' If the query failed, ds has no table, so Tables(0) throws and the outer Catch leaves
            ' the grid as it was.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString()

            ' Headers and widths are set by position and follow the column order of the SELECT;
            ' adding or moving a column there means updating these indices.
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
    ''' Lists the invoices billed under one slip's nosso_numero. Failures are shown and the grid is
    ''' cleared.
    ''' </summary>
    Public Sub CarregaDetalheBoleto(grid As DataGridView, nosso_numero As Integer)
        Try
            Dim ds As New DataSet()

            ' The LEFT JOIN keeps invoices whose CPF/CNPJ has no fiscal registration, with
            ' razaosocial null.
            Dim da As New SqlClient.SqlDataAdapter("SELECT dbo.tb_notaeletronica_notas_faturadas.cpfcnpj, dbo.tb_cadastro_fiscal.razaosocial, dbo.tb_notaeletronica_notas_faturadas.nota, dbo.tb_notaeletronica_notas_faturadas.numero_controle FROM dbo.tb_notaeletronica_notas_faturadas LEFT JOIN dbo.tb_cadastro_fiscal ON dbo.tb_notaeletronica_notas_faturadas.cpfcnpj = dbo.tb_cadastro_fiscal.cpfcnpj WHERE dbo.tb_notaeletronica_notas_faturadas.nosso_numero = @nosso_numero", conn)
            da.SelectCommand.Parameters.Add("@nosso_numero", SqlDbType.Int).Value = nosso_numero
            da.Fill(ds)


            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString()


            grid.RowHeadersVisible = False
            ' Indices 0 to 3 follow the column order of the SELECT above.
            grid.Columns(0).HeaderText = "CPF/CNPJ"
            grid.Columns(1).HeaderText = "Razão Social"
            grid.Columns(2).HeaderText = "Nº Nota"
            grid.Columns(3).HeaderText = "Nº Controle"


            grid.Columns(0).Width = 100
            grid.Columns(1).Width = 220
            grid.Columns(2).Width = 90
            grid.Columns(3).Width = 90


            ' The last column takes whatever width remains after the fixed widths.
            grid.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Catch ex As Exception
            grid.DataSource = Nothing
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
