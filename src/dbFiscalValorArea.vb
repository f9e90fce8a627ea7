Imports System.Data
Imports System.Data.SqlClient

Public Class dbFiscalValorArea
	
	''' <summary>
	''' Returns how many rows have this codigo and exercicio, 0 when the key is free. The function
	''' declares no return type, so the count comes back as Object.
	''' </summary>
	Public Function VerificaChave(codigo As Integer, exercicio As Integer)
		Dim cmd2 As New SqlClient.SqlCommand("", conn)
        cmd2.CommandText = "Select count(*) from tb_fiscal_valor_area WHERE codigo = @codigo AND exercicio = @exercicio"
        cmd2.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd2.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd2.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim Contador As Integer
        Contador = cmd2.ExecuteScalar()
        conn.Close()
        Return Contador
    End Function
    
    ''' <summary>
    ''' Removes the record with this codigo and exercicio; when nothing matches, nothing is deleted
    ''' and no error is raised.
    ''' </summary>
    Public Sub DeletaRegistro(codigo As Integer, exercicio As Integer)
        Dim cmd2 As New SqlClient.SqlCommand("", conn)
        cmd2.CommandText = "delete from tb_fiscal_valor_area WHERE codigo = @codigo AND exercicio = @exercicio"
        cmd2.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd2.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd2.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd2.ExecuteNonQuery()
        conn.Close()
	End Sub
	
	''' <summary>
	''' Saves one record by key: it counts rows for codigo and exercicio, inserts when the count is
	''' 0, and otherwise updates every non-key column. The key itself never changes.
	''' </summary>
	Public Sub Gravar(codigo As Integer, exercicio As Integer, descricao As String, medida_inicial As Decimal, medida_final As Decimal, unidade As String, quantidade As Decimal, periodo As String)
		Dim cmd2 As New SqlClient.SqlCommand("", conn)
        ' The count uses @cod and @exerc, so the @codigo and @exercicio added later for the write
        ' don't repeat a name already in the command's parameter collection.
        cmd2.CommandText = "Select count(*) from tb_fiscal_valor_area WHERE codigo = @cod AND exercicio = @exerc"
        cmd2.Parameters.Add("@cod", SqlDbType.Int).Value =  codigo
        cmd2.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
        cmd2.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
		Dim Contador As Integer
		Contador = cmd2.ExecuteScalar()
		conn.Close()
		If Contador = 0 Then
			'inserir
            cmd2.CommandText = "INSERT INTO tb_fiscal_valor_area (exercicio, codigo, descricao, medidaini, medidafin, unidade, quantidade, periodo) VALUES (@exercicio, @codigo, @descricao, @medidaini, @medidafin, @unidade, @quantidade, @periodo)"
        Else
            'atualizar
            cmd2.CommandText = "UPDATE tb_fiscal_valor_area SET descricao = @descricao, medidaini = @medidaini, medidafin = @medidafin, unidade = @unidade, quantidade = @quantidade, periodo = @periodo WHERE codigo = @codigo and exercicio = @exercicio"
        End If
		
		' Parameters are added only after the statement is chosen, because insert and update use
		' the same names; @cod and @exerc stay in the collection.
		cmd2.Parameters.Add("@codigo", SqlDbType.Int).Value =  codigo
		cmd2.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
		cmd2.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
		cmd2.Parameters.Add("@medidaini", SqlDbType.Decimal).Value = medida_inicial
		cmd2.Parameters.Add("@medidafin", SqlDbType.Decimal).Value = medida_final
		cmd2.Parameters.Add("@unidade", SqlDbType.VarChar).Value = unidade
		cmd2.Parameters.Add("@quantidade", SqlDbType.Decimal).Value = quantidade
		cmd2.Parameters.Add("@periodo", SqlDbType.VarChar).Value = periodo
		If conn.State = ConnectionState.Closed Then
			conn.Open()
		End If
		cmd2.ExecuteNonQuery()
		conn.Close()
	End Sub
	
	''' <summary>
	''' Shows the record with this exercicio and codigo on FrmFiscalValorArea. The form is cleared
	''' first, so when no row matches, Rows(0) fails, the message appears and the fields stay blank.
	''' The argument order is exercicio then codigo, the reverse of VerificaChave, DeletaRegistro
	''' and Gravar.
	''' </summary>
	Public Sub Carregar(exercicio As Integer, codigo As Integer)
		Try
			
			
			'Limpando os dados do formulario
			Limpar()
			
			Dim ds As New DataSet
	
			
			Dim da As New SqlClient.SqlDataAdapter("Select * from tb_fiscal_valor_area where codigo = @codigo and exercicio = @exercicio", conn)
			da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
			da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
			da.Fill(ds)
			
			Dim row As DataRow
			
			row = ds.Tables(0).Rows(0)
	
	
			' Numbers are shown through ToString, so decimals take the current culture's format.
			With FrmFiscalValorArea
				.txtExercicio.Text = row("exercicio").tostring
				.txtCodigo.Text = row("codigo").tostring
				.txtDescricao.Text = row("descricao").tostring
				.txtMedidaInicial.Text = row("medidaini").tostring
				.txtMedidaFinal.Text = row("medidafin").tostring
				.txtUnidade.Text = row("unidade").tostring
				.txtQuantidade.Text = row("quantidade").tostring
				.txtPeriodo.Text = row("periodo").tostring
			End With
			Catch ex As Exception
				MsgBox(ex.Message)
			End Try
		
	End Sub
	
	''' <summary>
	''' Empties all eight fields; every load calls it first, so a failed load never leaves another
	''' record's values on screen.
	''' </summary>
	Public Sub Limpar()
		With FrmFiscalValorArea
			.txtExercicio.Text = ""
			.txtCodigo.Text = ""
			.txtDescricao.Text = ""
			.txtMedidaInicial.Text = ""
			.txtMedidaFinal.Text = ""
			.txtUnidade.Text = ""
			.txtQuantidade.text = ""
			.txtPeriodo.Text = ""
		End With
	End Sub
	
	''' <summary>
	''' Loads the lowest record by exercicio then codigo by reading the whole table and taking its
	''' first row. On an empty table Rows(0) fails and the error goes to the caller, with the form
	''' already cleared.
	''' </summary>
	Public Sub MovePrimeiro()
		Try
			
			'Limpando os dados do formulario
			Limpar()
			
			Dim ds As New DataSet
	
			Dim da As New SqlClient.SqlDataAdapter("Select * from tb_fiscal_valor_area order by exercicio, codigo", conn)
			da.Fill(ds)
			
			Dim row As DataRow
			
			row = ds.Tables(0).Rows(0)
	
			' The fields come back as text and are converted to Carregar's Integer parameters,
			' exercicio first, codigo second.
			Carregar(row("exercicio").tostring, row("codigo").tostring)
			
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	
	''' <summary>
	''' Moves to the record after the one given: the first row, in exercicio, codigo order, that
	''' comes after the given exercicio and codigo.
	''' </summary>
	Public Sub moveproximo(exercicio As Integer, codigo As Integer)
		Try
			
			'Limpando os dados do formulario
			Limpar()
			
			Dim ds As New DataSet
			Dim da As New SqlClient.SqlDataAdapter("select top 1 *, (cast(exercicio as varchar) + cast(codigo as varchar)) as controle from tb_fiscal_valor_area where exercicio > @exercicio or (exercicio = @exercicio and codigo > @codigo) order by exercicio, codigo", conn)
			' The key columns are compared as numbers, exercicio first, then codigo.
			da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
			da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
			da.Fill(ds)
			
			Dim row As DataRow
			
			row = ds.Tables(0).Rows(0)
	
			Carregar(row("exercicio").tostring, row("codigo").tostring)
			
		Catch ex As Exception
			' With no next row, Rows(0) fails and the given record is reloaded, so the form stays
			' on it at the end of the list.
			Carregar(exercicio, codigo)
		End Try
	End Sub
	
	''' <summary>
	''' Mirror of moveproximo: takes the row with the highest exercicio and codigo that comes
	''' before the given exercicio and codigo.
	''' </summary>
	Public Sub moveanterior(exercicio As Integer, codigo As Integer)
		Try
			
			'Limpando os dados do formulario
			Limpar()
			
			Dim ds As New DataSet
			Dim da As New SqlClient.SqlDataAdapter("select top 1 *, (cast(exercicio as varchar) + cast(codigo as varchar)) as controle from tb_fiscal_valor_area where exercicio < @exercicio or (exercicio = @exercicio and codigo < @codigo) order by exercicio desc, codigo desc", conn)
			da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
			da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
			da.Fill(ds)
			
			Dim row As DataRow
			
			row = ds.Tables(0).Rows(0)
	
			Carregar(row("exercicio").tostring, row("codigo").tostring)
			
		Catch ex As Exception
			' At the start of the list nothing matches, and the given record is shown again.
			Carregar(exercicio, codigo)
		End Try
	End Sub
	
	''' <summary>
	''' Loads the highest record by exercicio then codigo by reading the table in descending order.
	''' An empty table sends the error to the caller.
	''' </summary>
	Public Sub MoveUltimo()
		Try
			
			'Limpando os dados do formulario
			Limpar()
			
			Dim ds As New DataSet
	
			Dim da As New SqlClient.SqlDataAdapter("Select * from tb_fiscal_valor_area order by exercicio desc, codigo desc", conn)
			da.Fill(ds)
			
			Dim row As DataRow
			
			row = ds.Tables(0).Rows(0)
	
			Carregar(row("exercicio").tostring, row("codigo").tostring)
			
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	
	''' <summary>
	''' Fills the search grid. An empty parametro lists every record; otherwise parametro1 True
	''' finds the exact codigo and False finds descriptions containing the text, e.g. "area" becomes
	''' "%area%".
	''' </summary>
	Public Sub AlimentaGrid(grid As DataGridView,parametro As String, parametro1 As Boolean )
		Try
			Dim ds As New DataSet
			Dim strSQL As String
			If parametro = "" Then
				strSQL = "SELECT * FROM tb_fiscal_valor_area ORDER BY exercicio, codigo"
			Else
				If parametro1 Then
					strSQL = "SELECT * FROM tb_fiscal_valor_area WHERE codigo = @codigo ORDER BY exercicio, codigo"
				Else 
					strSQL = "SELECT * FROM tb_fiscal_valor_area WHERE descricao LIKE @descricao ORDER BY descricao"
				End If
			End If	
			
			Dim cmd As New SqlClient.SqlCommand(strSQL, conn)
			Try
				If conn.State = ConnectionState.Closed Then
					conn.Open()
				End If
				If parametro <> "" Then
					If parametro1 = True Then
						' The text is bound to an Int parameter and converted when the command
						' runs, so a non-numeric value fails inside Fill and is shown by the
						' message below.
						cmd.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
					Else
						cmd.Parameters.Add("descricao", SqlDbType.VarChar).Value = "%" & parametro & "%"
					End If
				End If
				Dim da As New SqlClient.SqlDataAdapter(cmd)
				ds.EnforceConstraints = False
				da.Fill(ds)
			Catch exc As OleDb.OleDbException
				Throw New Exception("Erro BD : " & exc.Message)
			Catch ex As Exception
				MsgBox(ex.Message)
			Finally
				' Runs whether Fill succeeds or fails, leaving conn closed and the command
				' disposed.
				conn.Close()
				cmd.Dispose()
			End Try
			
			' If Fill failed, the DataSet has no table; Tables(0) then raises an error, and the
			' outer Catch leaves the grid unchanged.
			grid.DataSource = ds
			grid.DataMember = ds.Tables(0).ToString
			' Indexes assume SELECT * returns exercicio, codigo, descricao, medidaini, medidafin,
			' unidade, quantidade, periodo in that order.
			grid.Columns(0).HeaderText = "Exercício"
			grid.Columns(1).HeaderText = "Código"
			grid.Columns(2).HeaderText = "Descrição"
			grid.Columns(3).HeaderText = "Média Inicial"
			grid.Columns(4).HeaderText = "Média Final"
			grid.Columns(5).HeaderText = "Unidade"
			grid.Columns(6).HeaderText = "Quantidade"
			grid.Columns(7).HeaderText = "Período"
			
			grid.Columns(0).Width = 30
			grid.Columns(1).Width = 50
			grid.Columns(2).Width = 470
			grid.Columns(3).Width = 90
			grid.Columns(4).Width = 90
			grid.Columns(5).Width = 470
			grid.Columns(6).Width = 50
			grid.Columns(7).Width = 470
			grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
		Catch ex As Exception
			
		End Try
	End Sub
	
End Class
