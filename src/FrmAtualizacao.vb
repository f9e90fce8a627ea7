Imports System.Data.SqlClient
Imports System.IO
''' <summary>
''' Runs a pending database update script when the window first activates. The Activated handler
''' arms Timer1 while LblStatus still shows its initial ".", and the tick calls gerar. gerar copies
''' each non-"*" line of bw_arr_script.txt into a session temporary table on conn_temporaria, then
''' reads the lines back in order and runs each one through ExecutaSQl on the shared conn. Closing
''' the form, by any path, runs the two objAtualizacao setup routines.
''' </summary>
Public Class FrmAtualizacao
    Protected objAtualizacao As New dbAtualizacao
    Private WithEvents webclient2 As New Net.WebClient
    Private Sub FrmAtualizacao_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' gerar replaces the "." text at once, so later activations do not arm the timer again.
        If LblStatus.Text = "." Then
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each command goes through a DataAdapter Fill, so statements with or without result sets both
    ''' run; any error is swallowed after closing conn, so a failing command is skipped and the next
    ''' one still runs.
    ''' </summary>
    Public Sub ExecutaSQl(comando As String)
        Dim con As New DataSet
        Dim evento As New SqlCommand(comando, conn)
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim da As New SqlDataAdapter(evento)
            con.EnforceConstraints = False
            da.Fill(con)
            conn.Close()
            con = Nothing
            evento.Dispose()
            Application.DoEvents()
        Catch ex As Exception
            conn.Close()
            Application.DoEvents()
        End Try
    End Sub
    ''' <summary>
    ''' Kept open as a field because #temp_script is a local temporary table that lives only as long
    ''' as this connection's session.
    ''' </summary>
    Dim conn_temporaria As New SqlConnection
    Public Sub CriarTempScript()
        If conn_temporaria.State = ConnectionState.Open Then conn_temporaria.Close()
        conn_temporaria.ConnectionString = StringConexao
        conn_temporaria.Open()
        Dim cmd As New SqlCommand("", conn_temporaria)
        Try
            ' A failure here is ignored; the inserts in gerar then fail and reach gerar's error
            ' handler.
            cmd.CommandText = "create table #temp_script(sequencia bigint,comando varchar(max))"
            cmd.Connection = conn_temporaria
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FrmAtualizacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Call objAtualizacao.CriarControleNossoNumero()
        Call objAtualizacao.CriarLogradouroBairro()
    End Sub
    Private Sub FrmAtualizacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub webclient2_DownloadFileCompleted(ByVal sender As Object, _
                             ByVal e As System.ComponentModel.AsyncCompletedEventArgs) _
                         Handles webclient2.DownloadFileCompleted

    End Sub

    Private Sub webclient2_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles webclient2.DownloadProgressChanged
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        gerar()
    End Sub
    Public Sub gerar()
        Timer1.Enabled = False
        LblStatus.Text = "Verificando Script..."
        LblStatus.Refresh()
        Dim sr As StreamReader = Nothing
        Dim TextLine As String
        ' cont counts only imported lines, so for a file "*x", "a", "b", line "a" gets sequencia 1
        ' and "b" gets 2.
        Dim cont As Double = 0
        Try
            Dim strArquivo As String = Application.StartupPath & "\bw_arr_script.txt"
            Dim fileExisting As Boolean = System.IO.File.Exists(strArquivo)
            If fileExisting = True Then
                CriarTempScript()
                sr = New StreamReader(strArquivo)
                TextLine = sr.ReadLine
                Do While (Not TextLine Is Nothing)
                    ' Only lines starting with "*" are skipped; an empty line yields "" from Mid
                    ' and is imported as a command.
                    If Mid(TextLine, 1, 1) <> "*" Then
                        cont = cont + 1
                        LblStatus.Text = "Importando comandos: " & cont
                        LblStatus.Refresh()
                        Dim cmd_ins_temp As New SqlCommand("", conn_temporaria)
                        cmd_ins_temp.CommandText = "insert into #temp_script(sequencia,comando) values (@sequencia,@comando)"
                        cmd_ins_temp.Parameters.Add("@sequencia", SqlDbType.BigInt).Value = cont
                        cmd_ins_temp.Parameters.Add("@comando", SqlDbType.Text).Value = TextLine
                        cmd_ins_temp.ExecuteNonQuery()
                        cmd_ins_temp.Dispose()
                    End If
                    Application.DoEvents()
                    TextLine = sr.ReadLine
                Loop
                sr.Close()
                LblStatus.Text = ""
                LblStatus.Refresh()
                ProgressBar1.Minimum = 0
                ' Maximum equals the number of imported commands, matching the final value set
                ' through contor.
                ProgressBar1.Maximum = CInt(cont)
                Dim contor As Integer = 0
                Dim ds As New DataSet
                Dim dr As SqlDataAdapter
                ' Ordering by sequencia replays the commands in file order.
                dr = New SqlDataAdapter("Select * from #temp_script order by sequencia", conn_temporaria)
                dr.Fill(ds)
                For Each linha As DataRow In ds.Tables(0).Rows
                    ProgressBar1.PerformStep()
                    TextLine = linha("comando").ToString
                    lblvalor.Text = linha("sequencia").ToString + " de " + CType(cont, String)
                    lblvalor.Refresh()
                    Application.DoEvents()
                    ExecutaSQl(TextLine)
                    contor = contor + 1
                    ProgressBar1.Value = contor
                    Application.DoEvents()
                Next
                ProgressBar1.Value = CInt(cont)
                ' The script is deleted once every row has been tried, even if some commands
                ' failed silently inside ExecutaSQl.
                System.IO.File.Delete(strArquivo)
            End If

            LblStatus.Text = "Concluído!"
            LblStatus.Refresh()
            conn_temporaria.Close()
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            If sr IsNot Nothing Then sr.Close()
            conn_temporaria.Close()
            LblStatus.Text = "Erro na atualização!"
            LblStatus.Refresh()
            Me.Close()
        End Try
        Timer1.Enabled = False
        Me.Close()
    End Sub


End Class
