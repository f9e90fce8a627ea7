' Reads the web-database settings row named notaeletronica, tests a connection with it and builds
' a connection string, checks whether a cpfcnpj exists in tb_cadastro_fiscal, and fills the report
' form's CmbCadFiscal combo. Each method works through the shared connection conn. Only
' BuscaCadastroFiscal opens and closes it itself; the adapters open and close it during Fill.
Imports System.Data
Imports System.Data.SqlClient
Public Class dbDeclaracaoServicos

	''' <summary>
	''' Returns the connection string on success. It returns an empty string when no settings row
	''' exists (after a message box), when a required field is blank, or when CadSis.ConectaInternet
	''' returns a non-empty message. It returns "Erro" on any exception, such as a null porta, which
	''' this line cannot convert to String.
	''' </summary>
	Function VerConexao()
		Dim host As String = "", user As String = "", password As String = "", bd As String = "", porta As String = ""
		Dim versao As String, mensagem As String = "", ConexaoR As String = ""
		Try
			Dim Tabela As New DataSet
			Dim ComandoSQL As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
			With ComandoSQL.SelectCommand.Parameters
				.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
			End With
			ComandoSQL.Fill(Tabela)
			If Tabela.Tables(0).Rows.Count > 0 Then
				With Tabela.Tables(0).Rows(0)
					host = .Item("host_name").ToString
					bd = .Item("data_base").ToString
					user = .Item("usuario").ToString
					password = CadSis.Crypt(.Item("senha"))
					porta = .Item("porta")
					versao = .Item("versao").ToString
					If host = "" Or bd = "" Or user = "" Or password = "" Or versao = "" Then
						mensagem = "Parâmetros de configuração inválido!"
					Else
						mensagem = CadSis.ConectaInternet(host, user, password, bd, porta)
						If mensagem = "" Then
							ConexaoR = "Server=" + host + ";" + "Port=" + porta + ";" + "Database=" + bd + ";" + "Uid=" + user + ";" + "Pwd=" + password + ";"
						End If
					End If
				End With
			Else
				MsgBox("Configurar conexão com o banco de dados web")
			End If
			Return ConexaoR
		Catch ex As Exception
			Return "Erro"
		End Try
	End Function

	''' <summary>
	''' Returns "Erro" when no row has this cpfcnpj and "" otherwise; a Nothing argument is sent as
	''' "". conn is closed afterwards even if it was already open when the method started.
	''' </summary>
	Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
		Dim sql As New SqlCommand("", conn)
		sql.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
		sql.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
		sql.Connection = conn
		If conn.State = ConnectionState.Closed Then
			conn.Open()
		End If
		Dim qtd As Integer = sql.ExecuteScalar()
		conn.Close()
		If qtd = 0 Then
			Return "Erro"
		Else
			Return ""
		End If
	End Function

	Public Sub AlimentaCadastroFiscal()
		Try
			' Only rows flagged 'Sim' are listed, ordered by razaosocial. Any error is swallowed,
			' so a failure before binding leaves the combo as it was.
			Dim sql As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
			Dim dt As New DataSet
			sql.Fill(dt)
			FrmRelDeclaracaoServicos.CmbCadFiscal.DataSource = dt.Tables(0).DefaultView
			FrmRelDeclaracaoServicos.CmbCadFiscal.DisplayMember = "razaosocial"
			FrmRelDeclaracaoServicos.CmbCadFiscal.ValueMember = "cpfcnpj"
		Catch ex As Exception

		End Try
	End Sub

End Class
