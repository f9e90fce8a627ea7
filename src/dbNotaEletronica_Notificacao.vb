Imports System.Data.SqlClient
''' <summary>
''' Helpers for the notification form that read and set controls on the
''' FrmNotaEletronica_Notificacao default instance directly.
''' </summary>
Public Class dbNotaEletronica_Notificacao

    Sub Limpar()
        FrmNotaEletronica_Notificacao.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_Notificacao.CmbCadFiscal.SelectedValue = -1
        FrmNotaEletronica_Notificacao.TxtPrazo.Text = ""
        FrmNotaEletronica_Notificacao.TxtData_Conclusao.Value = Now
    End Sub

    ''' <summary>
    ''' Returns how many provider credential rows exist for cpfcnpj, where 0 means none. Nothing is
    ''' sent as an empty string. Errors are not caught, so connection or query errors reach the
    ''' caller.
    ''' </summary>
    Function VerificaChave(ByVal cpfcnpj As String)
        Dim sqlcommand As SqlCommand = New SqlCommand("", conn)
        Dim preco As Integer

        sqlcommand.CommandText = "Select count(*) from tb_notaeletronica_senha_prestador where cpfcnpj = @cpfcnpj"
        sqlcommand.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))
        sqlcommand.Connection = conn
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            preco = CInt(sqlcommand.ExecuteScalar())
        Finally
            conn.Close()
        End Try
        Return preco
    End Function

    ''' <summary>
    ''' Returns "Erro" when no fiscal registration has this cpfcnpj, and an empty string when at
    ''' least one does.
    ''' </summary>
    Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim sqlcommand As SqlCommand = New SqlCommand("", conn)
        Dim preco As Integer

        sqlcommand.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        sqlcommand.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))
        sqlcommand.Connection = conn
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            preco = CInt(sqlcommand.ExecuteScalar())
        Finally
            conn.Close()
        End Try

        If preco = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Fills CmbCadFiscal with registrations whose notaeletronica is 'Sim', sorted by razaosocial.
    ''' It displays razaosocial and uses cpfcnpj as the value, which is what Limpar's SelectedValue
    ''' assignment targets. On error the combo is left as it was.
    ''' </summary>
    Sub AlimentaCadastroFiscal()
        Try
            Dim da = New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmNotaEletronica_Notificacao.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_Notificacao.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_Notificacao.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception

        End Try
    End Sub
End Class
