Imports System.Data.Sql
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

''' <summary>
''' Helpers for the issued invoices report screen, sharing conn and acting on the
''' FrmRelNotasEmitidas default instance.
''' </summary>
Public Class dbRelNotasEmitidas

    ''' <summary>
    ''' Reads the notaeletronica web configuration and, when it is complete and the connection test
    ''' returns "", builds the connection string. Callers must tell "" (not configured, or test
    ''' failed) apart from "Erro" (exception).
    ''' </summary>
    Public Function VerConexao()
        Dim host_name As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim database As String = ""
        Dim porta As String = ""
        Dim msgErro As String = ""
        Dim strConexao As String = ""
        Try
            Dim ds4 As New DataSet
            Dim da4 As SqlClient.SqlDataAdapter
            da4 = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da4.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            ' Fill opens and closes conn on its own when it starts out closed.
            da4.Fill(ds4)
            If ds4.Tables(0).Rows.Count > 0 Then
                Dim drCli As DataRow = ds4.Tables(0).Rows(0)
                host_name = drCli("host_name").ToString
                database = drCli("data_base").ToString
                usuario = drCli("usuario").ToString
                ' porta is read with ToString, so a NULL value yields "" rather than an error.
                porta = drCli("porta").ToString
                ' The password passes through Crypt first; the later checks and the connection
                ' string both use that result.
                senha = Crypt(drCli("senha"))
                Dim versao = drCli("versao").ToString
                ' versao is required here even though it never enters the connection string.
                If host_name = "" Or database = "" Or usuario = "" Or senha = "" Or versao = "" Then
                    msgErro = "Parâmetros de configuração inválido!"
                Else
                    ' The port is passed even when it is empty, because it is not among the
                    ' checked values.
                    msgErro = ConectaInternet(host_name, usuario, senha, database, porta)
                    If msgErro = "" Then
                        strConexao = "Server=" & host_name & ";Port=" & porta & ";Database=" & database & ";Uid=" & usuario & ";Pwd=" & senha & ";"
                    End If
                End If
            Else
                ' Shown only when no notaeletronica row exists; the method then returns "".
                MsgBox("Configurar conexão com o banco de dados web")
            End If
            Return strConexao

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Checks whether a CPF/CNPJ exists in tb_cadastro_fiscal, returning "" when it is found and
    ''' "Erro" otherwise.
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim Comando As New SqlClient.SqlCommand("", conn)
        Comando.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' If(cpfcnpj, "") replaces Nothing with "", which matches only rows whose cpfcnpj is
        ' empty.
        Comando.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        Comando.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        Dim dados As Integer = Comando.ExecuteScalar
        ' Leaves conn closed after the call, whatever its state was before.
        conn.Close()

        If dados = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    Sub AlimentaCadastroFiscal()
        ' On any error nothing is reported and the combo stays unchanged.
        Try
            ' Uses the same filter as the other report screens: notaeletronica = 'Sim', ordered by
            ' razaosocial.
            Dim da As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim dt As New DataSet
            da.Fill(dt)
            ' Binding the DefaultView lets the combo show razaosocial and return cpfcnpj as
            ' SelectedValue.
            FrmRelNotasEmitidas.CmbCadFiscal.DataSource = dt.Tables(0).DefaultView
            FrmRelNotasEmitidas.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmRelNotasEmitidas.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the CPF/CNPJ text and the combo selection and sets both dates to today, so the next
    ''' report covers a single day until the dates are changed.
    ''' </summary>
    Sub Limpar()
        FrmRelNotasEmitidas.TxtCpfCnpj.Text = ""
        FrmRelNotasEmitidas.CmbCadFiscal.SelectedIndex = -1
        FrmRelNotasEmitidas.dtDataInicial.Value = Today
        FrmRelNotasEmitidas.dtDataFinal.Value = Today
    End Sub

End Class
