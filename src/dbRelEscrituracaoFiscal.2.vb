' Does the same work for the escrituração report form: it loads and tests the notaeletronica
' web-database settings, checks a cpfcnpj against tb_cadastro_fiscal, and fills the form's
' fiscal-registry combo. Limpar resets the form's filter controls. The methods work through the
' shared connection conn. BuscaCadastroFiscal opens and closes it itself, and the adapters open
' and close it during Fill.
Imports System.Data
Imports System.Data.SqlClient
Public Class dbRelEscrituracaoFiscal

	''' <summary>
	''' Returns the connection string when the settings are complete and CadSis.ConectaInternet
	''' returns an empty message. It returns an empty string for a missing row, a blank field or a
	''' failed test, and "Erro" on any exception.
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
					' ToString turns a null port into an empty string. The blank-field test below
					' leaves porta out, so an empty port reaches ConectaInternet and the
					' connection string.
					porta = .Item("porta").ToString
					password = CadSis.Crypt(.Item("senha"))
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

	Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
		Dim sql As New SqlCommand("", conn)
		sql.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
		sql.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
		sql.Connection = conn
		If conn.State = ConnectionState.Closed Then
			conn.Open()
		End If
		Dim qtd As Integer
		' Finally closes conn even when the query throws. The exception still propagates to the
		' caller, and conn is closed even if it was open before.
		Try
			qtd = sql.ExecuteScalar()
		Finally
			conn.Close()
		End Try
		' "Erro" means no registry row matches; "" means at least one matches.
		If qtd = 0 Then
			Return "Erro"
		Else
			Return ""
		End If
	End Function

	Public Sub AlimentaCadastroFiscal()
		Try
			Dim sql As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
			Dim dt As New DataSet
			sql.Fill(dt)
			frmRelEscrituracaoFiscal.CmbCadFiscal.DataSource = dt.Tables(0).DefaultView
			frmRelEscrituracaoFiscal.CmbCadFiscal.DisplayMember = "razaosocial"
			frmRelEscrituracaoFiscal.CmbCadFiscal.ValueMember = "cpfcnpj"
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Clears the cpfcnpj text, deselects the combo with index -1 and sets both dates to today.
	''' </summary>
	Public Sub Limpar()
		frmRelEscrituracaoFiscal.TxtCpfCnpj.Text = ""
		frmRelEscrituracaoFiscal.CmbCadFiscal.SelectedIndex = -1
		frmRelEscrituracaoFiscal.dtDataInicial.Value = Today
		frmRelEscrituracaoFiscal.dtDataFinal.Value = Today
	End Sub

End Class
