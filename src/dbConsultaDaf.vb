' Reads DAF import data from SQL Server through a shared connection `conn` and the current
' `WkExercicio`, both defined elsewhere. `origem_daf` decides from `tb_parametros` whether the DAF
' origin for the year is "Contribuinte" or "Fiscal". `AlimentaGrid` loads the DAF imports in a
' date range, joined with the importing user, into a DataGridView and labels its columns. Each
' method opens the connection for its query and closes it again.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class dbConsultaDaf

    Public Function origem_daf() As Object
        Try
            Dim comando As New SqlCommand("", conn)
            Dim total As Integer = 0
            ' SqlConnection.Open throws if the connection is already open, so it is closed first.
            conn.Close()
            comando.CommandText = "SELECT COUNT(*) FROM tb_parametros WHERE exercicio = @exercicio and daf_origem = 'Contribuinte'"
            comando.Parameters.AddWithValue("@exercicio", CStr(WkExercicio))
            conn.Open()
            total = comando.ExecuteScalar
            conn.Close()
            ' Any matching row gives "Contribuinte". Zero rows, or any exception, gives "Fiscal".
            If total = 0 Then
                origem_daf = "Fiscal"
            Else
                origem_daf = "Contribuinte"
            End If
        Catch ex As Exception
            origem_daf = "Fiscal"
        End Try
    End Function

    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String)
        Try
            Dim ds As New DataSet
            Dim strsql As String
            Dim datainicial1 As String = Mid(datainicial, 7, 4) & Mid(datainicial, 3, 4) & Mid(datainicial, 1, 2)
            Dim datafinal1 As String = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 4) & Mid(datafinal, 1, 2)
            ' Style 23 turns data_importacao into yyyy-mm-dd text. BETWEEN then compares strings
            ' and includes both end days whatever the time of day.
            strsql = "SELECT tb_simplesnacional_daf.id, tb_simplesnacional_daf.data_importacao, tb_simplesnacional_daf.arquivo," & _
            "tb_simplesnacional_daf.validado, tb_simplesnacional_daf.valor_total_recebido, tb_simplesnacional_daf.data_geracao_arquivo, " & _
            "tb_usuario.usuario FROM tb_simplesnacional_daf INNER JOIN tb_usuario ON tb_simplesnacional_daf.usuario = tb_usuario.id WHERE " & _
            "CONVERT(CHAR(10),data_importacao,23) BETWEEN @datainicial AND @datafinal " & _
            " ORDER BY data_importacao"
            Dim comando As New SqlCommand(strsql, conn)
            ' Input is expected as dd/mm/yyyy. Characters 7-10, 4-5 and 1-2 are joined as
            ' yyyy-mm-dd to match the style-23 text.
            comando.Parameters.AddWithValue("@datainicial", Mid(datainicial, 7, 4) & "-" & Mid(datainicial, 4, 2) & "-" & Mid(datainicial, 1, 2))
            comando.Parameters.AddWithValue("@datafinal", Mid(datafinal, 7, 4) & "-" & Mid(datafinal, 4, 2) & "-" & Mid(datafinal, 1, 2))
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlDataAdapter(comando)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch myerror As OleDbException
                Throw New Exception("Erro BD : " & myerror.Message)
            Catch oErro As Exception
                MsgBox(oErro.Message)
            Finally
                conn.Close()
                comando.Dispose()
            End Try
            ' Column indexes follow the SELECT order, from id at 0 to usuario at 6.
            With grid
                .DataSource = ds
                ' If Fill failed, ds has no table, so Tables(0) throws and the outer Catch skips
                ' the column setup.
                .DataMember = ds.Tables(0).ToString
                .Columns(0).Visible = False
                .Columns(0).Width = 80
                .Columns(1).Width = 130
                .Columns(2).Width = 180
                .Columns(3).Width = 50
                .Columns(4).Width = 150
                .Columns(5).Width = 150
                .Columns(6).Width = 80
                .Columns(0).HeaderText = "ID"
                .Columns(1).HeaderText = "Data Importação"
                .Columns(2).HeaderText = "Arquivo"
                .Columns(3).HeaderText = "Validado"
                .Columns(4).HeaderText = "Vlr. Total Recebido"
                .Columns(5).HeaderText = "Data Geração Arquivo"
                .Columns(6).HeaderText = "Usuário"
            End With
        Catch ex As Exception

        End Try
    End Sub

End Class
