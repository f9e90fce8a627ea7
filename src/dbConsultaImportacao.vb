Imports System.Data.SqlClient
''' <summary>
''' Sums payment amounts belonging to one import header and lists import headers for a date range in
''' a grid; every query runs on the shared conn connection.
''' </summary>
Public Class dbConsultaImportacao

    ''' <summary>
    ''' Adds up valor_recebido over all detail rows of header id. SUM always returns one row,
    ''' holding DBNull when nothing matches, and that is turned into 0. Any exception also returns
    ''' 0, so an empty batch and a failed query look the same to the caller.
    ''' </summary>
    Function SomaTotal(ByVal id As Double)
        Try
            Dim valor As Decimal = 0
            Dim data As DataSet = New DataSet
            Dim da As SqlDataAdapter

            da = New SqlDataAdapter("Select sum(valor_recebido) from tb_importa_baixa_detalhes where id_header=@id", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            ' Fill opens conn when it is closed and closes it again afterwards, so the method
            ' needs no explicit Open or Close.
            da.Fill(data)
            Dim row As DataRow = data.Tables(0).Rows(0)
            If data.Tables(0).Rows.Count > 0 Then
                ' For example, detail rows of 10.50 and 4.50 give 15.00. A header with no details
                ' gives DBNull, so valor stays 0.
                If IsDBNull(row.Item(0)) = False Then valor = CDec(row.Item(0))
            Else
                valor = 0
            End If
            Return valor
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same as SomaTotal, but it counts only detail rows flagged importado='Não'. The result is
    ''' therefore never larger than SomaTotal for the same header.
    ''' </summary>
    Function SomaNaoIportado(ByVal id As Double)
        Try
            Dim valor As Decimal = 0
            Dim data As DataSet = New DataSet
            Dim da As SqlDataAdapter

            da = New SqlDataAdapter("Select sum(valor_recebido) from tb_importa_baixa_detalhes where id_header=@id and importado='Não'", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            da.Fill(data)
            Dim row As DataRow = data.Tables(0).Rows(0)
            If data.Tables(0).Rows.Count > 0 Then
                If IsDBNull(row.Item(0)) = False Then valor = CDec(row.Item(0))
            Else
                valor = 0
            End If
            Return valor
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Sums valor_pago from tb_importa_naoimportado rather than the detail table, keyed by the same
    ''' header id, and handles empty results and errors the same way as the other sums.
    ''' </summary>
    Function SomaDuplicado(ByVal id As Double)
        Try
            Dim valor As Decimal = 0
            Dim data As DataSet = New DataSet
            Dim da As SqlDataAdapter

            da = New SqlDataAdapter("Select sum(valor_pago) from tb_importa_naoimportado where id_header=@id", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            da.Fill(data)
            Dim row As DataRow = data.Tables(0).Rows(0)
            If data.Tables(0).Rows.Count > 0 Then
                If IsDBNull(row.Item(0)) = False Then valor = CDec(row.Item(0))
            Else
                valor = 0
            End If
            Return valor
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' When wtipo is empty, the grid gets payment-import headers; any other value gives
    ''' automatic-debit return headers. Rows are kept when their import day lies between the two
    ''' dates, both ends included.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal wtipo As String)
        Try
            Dim ds As DataSet = New DataSet
            Dim sql As String
            Dim dtinicio As String
            Dim dtfinal As String

            dtinicio = Mid(datainicial, 7, 4) & Mid(datainicial, 3, 4) & Mid(datainicial, 1, 2)
            dtfinal = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 4) & Mid(datafinal, 1, 2)

            If wtipo = "" Then
                ' CONVERT style 23 turns data_importacao into yyyy-mm-dd text and drops the time,
                ' so BETWEEN compares text. A row imported late on the final day still matches.
                sql = "SELECT * FROM tb_importa_baixa_header where CONVERT(CHAR(10),data_importacao,23) BETWEEN @datainicial and @datafinal  order by data_importacao"
            Else
                sql = "SELECT * FROM tb_debitoautomatico_header_retorno where CONVERT(CHAR(10),data_importacao,23) BETWEEN @datainicial and @datafinal  order by data_importacao"
            End If

            Dim comand As SqlCommand = New SqlCommand(sql, conn)
            ' Expects dd/mm/yyyy input. Characters 7-10, 4-5 and 1-2 are rearranged into
            ' yyyy-mm-dd so they match the CONVERT text.
            comand.Parameters.AddWithValue("@datainicial", Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2))
            comand.Parameters.AddWithValue("@datafinal", Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2))
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim adp As SqlDataAdapter = New SqlDataAdapter(comand)
                ds.EnforceConstraints = False
                adp.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch m As Exception
                ' Other errors only show a message and execution goes on. If no table was filled,
                ' ds.Tables(0) below throws, and the outer Catch hides that silently.
                MsgBox(m.Message)
            Finally
                ' Closes conn even if it was already open before this method ran.
                conn.Close()
                comand.Dispose()
            End Try
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' The widths assume the selected table has at least six columns. With fewer, the grid
            ' is still bound but formatting stops at the missing column.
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
