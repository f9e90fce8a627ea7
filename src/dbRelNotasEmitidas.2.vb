' Supports the notas emitidas report form: it loads and tests the notaeletronica web-database
' settings into a connection string, checks a cpfcnpj against tb_cadastro_fiscal, and binds the
' form's fiscal-registry combo. Limpar resets the form's filters. All methods work through the
' shared connection conn, which BuscaCadastroFiscal opens and closes itself.
Imports System.Data
Imports System.Data.SqlClient
Public Class dbRelNotasEmitidas

	''' <summary>
	''' Returns the built connection string on success. It returns an empty string after a missing
	''' row (with a message box), a blank required field or a non-empty ConectaInternet message, and
	''' "Erro" on any exception.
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

	''' <summary>
	''' A Nothing cpfcnpj is sent as "". The method returns "Erro" when the count is zero and ""
	''' otherwise, closing conn afterwards even if it was open beforehand.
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
			' The combo shows razaosocial and yields cpfcnpj as its value. Errors are ignored,
			' leaving the combo unchanged if Fill fails.
			Dim sql As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
			Dim dt As New DataSet
			sql.Fill(dt)
			FrmRelNotasEmitidas.CmbCadFiscal.DataSource = dt.Tables(0).DefaultView
			FrmRelNotasEmitidas.CmbCadFiscal.DisplayMember = "razaosocial"
			FrmRelNotasEmitidas.CmbCadFiscal.ValueMember = "cpfcnpj"
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Resets the filters: empty cpfcnpj text, no combo selection (index -1), and both dates set to
	''' today.
	''' </summary>
	Public Sub Limpar()
		FrmRelNotasEmitidas.TxtCpfCnpj.Text = ""
		FrmRelNotasEmitidas.CmbCadFiscal.SelectedIndex = -1
		FrmRelNotasEmitidas.dtDataInicial.Value = Today
		FrmRelNotasEmitidas.dtDataFinal.Value = Today
	End Sub

End Class
