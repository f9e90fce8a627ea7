''' <summary>
''' Reads import-batch data for reporting screens. Three functions total a money column of the
''' detail rows under one header id, and AlimentaGrid binds the headers imported in a date range to
''' a grid. Every method catches its own exceptions, so callers get 0 or an unformatted grid instead
''' of an error.
''' </summary>
Public Class dbConsultaImportacao
    Function SomaTotal(ByVal id As Double)
        Try
            Dim vsoma As Decimal = 0
            Dim ds As New DataSet
            ' SUM without GROUP BY always returns one row, which holds NULL when no detail rows
            ' match; that NULL leaves vsoma at 0.
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor_recebido) from tb_importa_baixa_detalhes where id_header=@id", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            da.Fill(ds)
            Dim wrow As DataRow = ds.Tables(0).Rows(0)
            If ds.Tables(0).Rows.Count > 0 Then
                If IsDBNull(wrow(0)) = False Then vsoma = wrow(0)
            Else
                vsoma = 0
            End If
            SomaTotal = vsoma
        Catch ex As Exception
            ' Any failure also yields 0, so callers cannot tell it apart from an empty batch.
            Return 0
        End Try
    End Function
    Function SomaNaoIportado(ByVal id As Double)
        Try
            Dim vsoma As Decimal = 0
            Dim ds As New DataSet
            ' Same pattern as SomaTotal, but only for detail rows whose importado flag is 'Não'.
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor_recebido) from tb_importa_baixa_detalhes where id_header=@id and importado='Não'", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            da.Fill(ds)
            Dim wrow As DataRow = ds.Tables(0).Rows(0)
            If ds.Tables(0).Rows.Count > 0 Then
                If IsDBNull(wrow(0)) = False Then vsoma = wrow(0)
            Else
                vsoma = 0
            End If
            SomaNaoIportado = vsoma
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Function SomaDuplicado(ByVal id As Double)
        Try
            Dim vsoma As Decimal = 0
            Dim ds As New DataSet
            ' Sums valor_pago from a different table, tb_importa_naoimportado, keyed by the same
            ' header id.
            Dim da As New SqlClient.SqlDataAdapter("Select sum(valor_pago) from tb_importa_naoimportado where id_header=@id", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            da.Fill(ds)
            Dim wrow As DataRow = ds.Tables(0).Rows(0)
            If ds.Tables(0).Rows.Count > 0 Then
                If IsDBNull(wrow(0)) = False Then vsoma = wrow(0)
            Else
                vsoma = 0
            End If
            SomaDuplicado = vsoma
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal wtipo As String)
        Try
            Dim ds As New DataSet
            Dim sql As String
            ' An empty wtipo lists import headers; any other value lists automatic-debit return
            ' headers with the same date filter.
            If wtipo = "" Then
                ' CONVERT style 23 turns data_importacao into yyyy-mm-dd text, so BETWEEN includes
                ' both end days whatever the time of day.
                sql = "SELECT * FROM tb_importa_baixa_header where CONVERT(CHAR(10),data_importacao,23) BETWEEN @datainicial and " & _
                        "@datafinal  order by data_importacao"
            Else
                sql = "SELECT * FROM tb_debitoautomatico_header_retorno where CONVERT(CHAR(10),data_importacao,23) BETWEEN @datainicial and " & _
                     "@datafinal  order by data_importacao"
            End If
            Dim sqlcom As New SqlClient.SqlCommand(sql, conn)
            ' Expects dd/mm/yyyy input: Mid takes characters 7-10, 4-5 and 1-2, so 'dd/mm/yyyy'
            ' becomes 'yyyy-mm-dd'.
            sqlcom.Parameters.AddWithValue("@datainicial", Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2))
            sqlcom.Parameters.AddWithValue("@datafinal", Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2))
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlClient.SqlDataAdapter(sqlcom)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch con_err As OleDb.OleDbException
                Throw New System.Exception("Erro BD : " & con_err.Message)
            Catch ex As Exception
                ' Other errors are shown to the user, and execution goes on to the binding below.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                sqlcom.Dispose()
            End Try
            ' If Fill produced no table, ds.Tables(0) throws and the outer Catch silently skips
            ' the column setup.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' This needs at least six columns; with fewer, the index throws and the remaining
            ' widths and headers are skipped.
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 70
            grid.Columns(2).Width = 70
            grid.Columns(3).Width = 70
            grid.Columns(4).Width = 250
            grid.Columns(5).Width = 80
            grid.Columns(0).HeaderText = ""
            grid.Columns(1).HeaderText = ""
            grid.Columns(2).HeaderText = ""
            grid.Columns(3).HeaderText = ""
            grid.Columns(4).HeaderText = ""
            grid.Columns(5).HeaderText = ""
        Catch ex As Exception
        End Try
    End Sub
End Class
