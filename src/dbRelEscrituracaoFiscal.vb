Imports System.Data.Sql
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

''' <summary>
''' Helpers for the tax bookkeeping report screen, working through the shared conn connection and
''' the default instance of frmRelEscrituracaoFiscal.
''' </summary>
Public Class dbRelEscrituracaoFiscal

    ''' <summary>
    ''' Has three outcomes: the built connection string on success; "" when the notaeletronica row
    ''' is absent or incomplete, or ConectaInternet returns a non-empty message; and "Erro" on any
    ''' exception.
    ''' </summary>
    Public Function VerConexao()
        Dim host_name As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim database As String = ""
        Dim msgErro As String = ""
        Dim strConexao As String = ""
        Dim porta As String = ""

        Try
            Dim ds4 As New DataSet
            Dim da4 As SqlClient.SqlDataAdapter
            da4 = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da4.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            ' Fill opens conn if it is closed and returns it to that state afterwards.
            da4.Fill(ds4)

            If ds4.Tables(0).Rows.Count > 0 Then
                ' Only the first row is used when more than one row carries the name
                ' notaeletronica.
                Dim drCli As DataRow = ds4.Tables(0).Rows(0)
                host_name = drCli("host_name").ToString
                database = drCli("data_base").ToString
                usuario = drCli("usuario").ToString
                ' ToString turns a NULL porta into "", and porta is not among the values checked
                ' below, so an empty port still reaches ConectaInternet.
                porta = drCli("porta").ToString
                ' Crypt is applied to the stored value, and the check below sees the Crypt result.
                senha = Crypt(drCli("senha"))
                Dim versao = drCli("versao").ToString

                If host_name = "" Or database = "" Or usuario = "" Or senha = "" Or versao = "" Then
                    msgErro = "Parâmetros de configuração inválido!"
                Else
                    ' An empty return from ConectaInternet is treated as success; any other text
                    ' keeps the connection string empty.
                    msgErro = ConectaInternet(host_name, usuario, senha, database, porta)
                    If msgErro = "" Then
                        ' Each segment follows the Key=value; form, for example
                        ' Server=h;Port=3306;Database=d;Uid=u;Pwd=p;
                        strConexao = "Server=" & host_name & ";Port=" & porta & ";Database=" & database & ";Uid=" & usuario & ";Pwd=" & senha & ";"
                    End If
                End If
            Else
                MsgBox("Configurar conexão com o banco de dados web")
            End If

            Return strConexao
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Counts rows with this cpfcnpj; zero gives "Erro", and one or more gives "".
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim Comando As New SqlClient.SqlCommand("", conn)
        Comando.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' A Nothing argument becomes "", so the parameter always has a value.
        Comando.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        Comando.Connection = conn
        ' The connection is opened only when it is closed, but it is closed after the count either
        ' way.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        ' The Object returned by ExecuteScalar is converted to Integer implicitly.
        Dim dados As Integer
        Try
            dados = Comando.ExecuteScalar
        Finally
            conn.Close()
        End Try

        If dados = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    Sub AlimentaCadastroFiscal()
        ' Exceptions are ignored, so on failure the combo keeps its previous items.
        Try
            ' Lists only taxpayers flagged notaeletronica = 'Sim', in alphabetical order by
            ' razaosocial.
            Dim da As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim dt As New DataSet
            da.Fill(dt)
            frmRelEscrituracaoFiscal.CmbCadFiscal.DataSource = dt.Tables(0).DefaultView
            frmRelEscrituracaoFiscal.CmbCadFiscal.DisplayMember = "razaosocial"
            ' cpfcnpj becomes the SelectedValue behind each razaosocial shown.
            frmRelEscrituracaoFiscal.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets the report filters: a blank CPF/CNPJ, no taxpayer selected, and a date range that
    ''' starts and ends today.
    ''' </summary>
    Sub Limpar()
        frmRelEscrituracaoFiscal.TxtCpfCnpj.Text = ""
        ' -1 clears the selection without removing the bound items.
        frmRelEscrituracaoFiscal.CmbCadFiscal.SelectedIndex = -1
        frmRelEscrituracaoFiscal.dtDataInicial.Value = Today
        frmRelEscrituracaoFiscal.dtDataFinal.Value = Today
    End Sub

End Class
