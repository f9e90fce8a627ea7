' Applies a SQL update script to the database when the form is shown. Activation starts a timer
' only while the status label reads ".", and the timer's tick calls gerar once. gerar copies the
' non-comment lines of bw_arr_script.txt into a temporary table on a dedicated connection, then
' reads them back in order and runs each one through ExecutaSQl. Closing the form calls
' CriarControleNossoNumero on the dbAtualizacao object.
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Math
Imports System.Net

Public Class FrmAtualizacao
    Protected objAtualizacao As New dbAtualizacao
    Dim WithEvents webclient2 As New WebClient
    ''' <summary>
    ''' Holds the #temp_script table. A # table lives only in the session that created it, so every
    ''' insert and the read-back must use this same connection.
    ''' </summary>
    Dim conn_temporaria As New SqlConnection


    Private Sub FrmAtualizacao_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If LblStatus.Text = "." Then
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses Fill rather than ExecuteNonQuery, so a command runs whether or not it returns rows. Any
    ''' error is swallowed, so one failing statement does not stop the rest of the script.
    ''' </summary>
    Sub ExecutaSQl(comando As String)
        Try
            Dim ds As New DataSet
            Dim cmd As New SqlCommand(comando, conn)
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim da As New SqlDataAdapter(cmd)
            ' Relaxes constraints so that rows a command happens to return cannot fail on
            ' constraint checks.
            ds.EnforceConstraints = False
            da.Fill(ds)
            conn.Close()
            cmd.Dispose()
            My.Application.DoEvents()
        Catch ex As Exception
            conn.Close()
            My.Application.DoEvents()
        End Try
    End Sub

    Sub CriarTempScript()

        ' Closing and reopening starts a new session, so the temporary table is created empty.
        If conn_temporaria.State = ConnectionState.Open Then
            conn_temporaria.Close()
        End If
        conn_temporaria.ConnectionString = StringConexao
        conn_temporaria.Open()

        Dim cmd As New SqlCommand("", conn_temporaria)
        Try
            cmd.CommandText = "create table #temp_script(sequencia bigint,comando varchar(max))"
            cmd.Connection = conn_temporaria
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FrmAtualizacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        objAtualizacao.CriarControleNossoNumero()
    End Sub

    Private Sub FrmAtualizacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub

    Private Sub webclient2_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles webclient2.DownloadFileCompleted

    End Sub

    Private Sub webclient2_DownloadProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs) Handles webclient2.DownloadProgressChanged
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Turned off first so the tick cannot call gerar again while it runs.
        Timer1.Enabled = False
        gerar()

    End Sub

    Public Sub gerar()
        Timer1.Enabled = False
        LblStatus.Text = "Verificando Script..."
        LblStatus.Refresh()
        Try

            Dim Arquivo As String = Application.StartupPath & "\bw_arr_script.txt"
            Dim fExists As Boolean = File.Exists(Arquivo)
            Dim linha As String
            Dim total_de_comandos As Double = 0
            If fExists = True Then

                CriarTempScript()
                Dim dstream As New System.IO.StreamReader(Arquivo)
                linha = dstream.ReadLine()
                ' Reading stops at end of file, and also at the first empty line, because VB
                ' compares Nothing as equal to an empty string.
                While linha <> Nothing
                    ' Lines starting with "*" are skipped and get no number. For example, "*note",
                    ' "A", "B" give A sequence 1 and B sequence 2, with a total of 2.
                    If Mid(linha, 1, 1) <> "*" Then
                        total_de_comandos = total_de_comandos + 1
                        LblStatus.Text = "Importando comandos: " & total_de_comandos
                        LblStatus.Refresh()


                        Dim cmdx As New SqlClient.SqlCommand("", conn_temporaria)
                        cmdx.CommandText = "insert into #temp_script(sequencia,comando) values (@sequencia,@comando)"
                        cmdx.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = total_de_comandos
                        cmdx.Parameters.Add("@comando", SqlDbType.Text).Value = linha
                        cmdx.ExecuteNonQuery()
                        cmdx.Dispose()
                    End If
                    Application.DoEvents()
                    linha = dstream.ReadLine()
                End While
                dstream.Close()

                LblStatus.Text = ""
                LblStatus.Refresh()

                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = CInt(total_de_comandos)

                Dim i As Integer = 0
                Dim ds As New DataSet
                ' Ordering by sequencia runs the commands in file order.
                Dim da As New SqlDataAdapter("Select * from #temp_script order by sequencia", conn_temporaria)
                da.Fill(ds)
                For Each dr As DataRow In ds.Tables(0).Rows
                    ProgressBar1.PerformStep()

                    linha = dr("comando").ToString
                    lblvalor.Text = dr("sequencia").ToString & " de " & total_de_comandos
                    lblvalor.Refresh()
                    Application.DoEvents()

                    ExecutaSQl(linha)
                    i = i + 1

                    ProgressBar1.Value = i
                    Application.DoEvents()


                Next

                ProgressBar1.Value = CInt(total_de_comandos)

                ' The file is deleted only after every line has been tried, so the next start will
                ' not run it again.
                File.Delete(Arquivo)

            End If
            LblStatus.Text = "Concluído!"
            LblStatus.Refresh()

            conn_temporaria.Close()
            Me.Close()

        Catch ex As Exception
            ' Only errors outside ExecutaSQl reach this point, such as failures reading the file
            ' or inserting into the temp table.
            MsgBox(ex.Message)
            conn_temporaria.Close()
            LblStatus.Text = "Erro na atualização!"
            LblStatus.Refresh()
            Me.Close()
        End Try

        Timer1.Enabled = True
        Me.Close()

    End Sub
End Class
