Imports System.Data.Sql
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

''' <summary>
''' Helpers for the service declaration report screen; every method works through the shared conn
''' connection rather than opening its own.
''' </summary>
Public Class dbDeclaracaoServicos

    ''' <summary>
    ''' Returns the built connection string when the notaeletronica row is complete and
    ''' ConectaInternet returns an empty string. It returns "" when the row is missing or any check
    ''' fails, and "Erro" when any step throws.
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
            da4.Fill(ds4)
            If ds4.Tables(0).Rows.Count > 0 Then
                ' Only the first row is read if several rows share the name notaeletronica.
                Dim drCli As DataRow = ds4.Tables(0).Rows(0)
                host_name = drCli("host_name").ToString
                Database = drCli("data_base").ToString
                usuario = drCli("usuario").ToString
                ' The stored senha goes through Crypt before use, so the emptiness check below
                ' tests Crypt's result rather than the column itself.
                senha = Crypt(drCli("senha"))
                ' Assigned without ToString, so a NULL porta fails the conversion to String and
                ' the Catch returns "Erro".
                porta = drCli("porta")
                Dim versao = drCli("versao").ToString
                ' If any one of these five values is empty, the connection test is skipped and the
                ' result stays "".
                If host_name = "" Or Database = "" Or usuario = "" Or senha = "" Or versao = "" Then
                    msgErro = "Parâmetros de configuração inválido!"
                Else
                    msgErro = ConectaInternet(host_name, usuario, senha, database, porta)
                    If msgErro = "" Then
                        ' Example: host db1, port 3306, database nfe and user app give
                        ' Server=db1;Port=3306;Database=nfe;Uid=app;Pwd= followed by the password
                        ' and a closing semicolon.
                        strConexao = "Server=" & host_name & ";Port=" & porta & ";Database=" & database & ";Uid=" & usuario & ";Pwd=" & senha & ";"
                    End If
                End If
            Else
                ' This box is the only feedback when no row exists; the caller still receives "".
                MsgBox("Configurar conexão com o banco de dados web")
            End If
            Return strConexao
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Tells whether any tb_cadastro_fiscal row has this CPF/CNPJ: "" means found and "Erro" means
    ''' not found.
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim Comando As New SqlClient.SqlCommand("", conn)
        Comando.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' Nothing is sent as an empty string, so the count then covers only rows whose cpfcnpj is
        ' empty.
        Comando.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        Comando.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        Dim dados As Integer = Comando.ExecuteScalar
        ' The connection is closed after the count even if it was already open before the call.
        conn.Close()

        If dados = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    Sub AlimentaCadastroFiscal()
        ' Any failure is swallowed, leaving the combo as it was.
        Try
            ' Only taxpayers flagged notaeletronica = 'Sim' are listed, ordered by razaosocial.
            ' Fill opens and closes conn itself when it is closed.
            Dim da As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim dt As New DataSet
            da.Fill(dt)
            ' The combo shows razaosocial, while SelectedValue yields cpfcnpj.
            FrmRelDeclaracaoServicos.CmbCadFiscal.DataSource = dt.Tables(0).DefaultView
            FrmRelDeclaracaoServicos.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmRelDeclaracaoServicos.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception

        End Try
    End Sub

End Class
