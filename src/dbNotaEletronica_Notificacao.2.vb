' Supports the form FrmNotaEletronica_Notificacao: it clears its inputs, fills its
' fiscal-registration combo, and checks by count whether a CPF/CNPJ is on file.
Imports System.Data
Imports System.Data.SqlClient

Public Class dbNotaEletronica_Notificacao
    Sub Limpar()
        FrmNotaEletronica_Notificacao.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_Notificacao.CmbCadFiscal.SelectedValue = -1
        FrmNotaEletronica_Notificacao.TxtPrazo.Text = ""
        FrmNotaEletronica_Notificacao.TxtData_Conclusao.Value = Now
    End Sub

    ''' <summary>
    ''' Returns the number of password rows for cpfcnpj as an Object, and a Nothing argument is sent
    ''' as empty text.
    ''' </summary>
    Function VerificaChave(ByVal cpfcnpj As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_notaeletronica_senha_prestador where cpfcnpj = @cpfcnpj"
        cmd.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))
        cmd.Connection = conn
        Dim i As Integer
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            i = cmd.ExecuteScalar()
        Finally
            conn.Close()
        End Try
        Return i
    End Function

    Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))
        cmd.Connection = conn
        Dim i As Integer
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            i = cmd.ExecuteScalar()
        Finally
            conn.Close()
        End Try
        ' 'Erro' means no row in tb_cadastro_fiscal has this CPF/CNPJ; empty text means at least
        ' one does.
        If i = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    Sub AlimentaCadastroFiscal()
        Try
            ' Only registrations marked notaeletronica = 'Sim' are listed; the combo shows
            ' razaosocial and returns cpfcnpj as SelectedValue.
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmNotaEletronica_Notificacao.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_Notificacao.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_Notificacao.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception
        End Try
    End Sub
End Class
