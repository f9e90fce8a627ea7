Imports System.Data
Imports System.Data.SqlClient

Public Class dbConferencia_Rubrica_da_Receita
	''' <summary>
	''' Fills the grid with the current user's rows in tmp_conferencia_rubricas for one exercicio,
	''' as left there by GerarTemporario. Any failure is shown in a message box.
	''' </summary>
	Public Sub AlimentaGrid(grid As DataGridView, exercicio As Integer)
		
		Try
			
			Dim ds As New DataSet
		Dim da As New SqlClient.SqlDataAdapter("select plano,ficha,id_planodecontas,codigo_rubrica,descricao from tmp_conferencia_rubricas where exercicio=@exercicio and id_usuario=@id_usuario", conn)
		da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
		da.SelectCommand.Parameters.Add("@id_usuario", SqlDbType.Int).Value = WkCodUsuario
        da.Fill(ds)
        grid.DataSource = ds
		grid.DataMember = ds.Tables(0).ToString
		' Column indexes follow the select list: 0 plano, 1 ficha, 2 id_planodecontas, 3
		' codigo_rubrica, 4 descricao. plano and id_planodecontas stay on each row but are hidden.
		grid.Columns(0).HeaderText = "ID"
		grid.Columns(0).Width = 70
		grid.Columns(0).Visible = False
		
		grid.Columns(1).HeaderText = "Ficha"
		grid.Columns(1).Width = 70
		
		grid.Columns(2).HeaderText = "ID Plano de Contas"
		grid.Columns(2).Width = 130
		grid.Columns(2).Visible = False
		
		grid.Columns(3).HeaderText = "Código"
		grid.Columns(3).Width = 100
		
		grid.Columns(4).HeaderText = "Descrição"
		grid.Columns(4).Width = 400
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub
	
	''' <summary>
	''' Walks every tax of the exercicio in sistema, tributo order and passes each positive plan id
	''' from its nine classification columns to BuscaDadosPlanoLocal, which records it for the
	''' current user. Returns "" when the loop finishes and "Erro" when reading or converting
	''' tb_tributos fails. Lookup errors are shown inside BuscaDadosPlanoLocal and do not stop the
	''' loop. Rows from earlier runs remain unless DeletarRegistros is called first.
	''' </summary>
	Public Function GerarTemporario(exercicio As Integer)
		Try
			Dim plano As Integer = 0
			Dim sistema As Integer = 0
			Dim tributo As Integer = 0
			
			Dim ds As New DataSet
	Dim da As New SqlClient.SqlDataAdapter("Select * from tb_tributos where exercicio=@exercicio order by sistema,tributo", conn)	
	da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
	da.Fill(ds)
	
	For Each row As DataRow In ds.Tables(0).Rows
		'planos locais
		If Not IsDBNull(row("plano")) Then
			' The value goes through text and back to Integer, so a non-numeric value raises an
			' error that ends the whole run with "Erro".
			plano = row("plano").tostring
		Else
			plano = 0
		End If
		sistema = row("sistema").tostring
		tributo = row("tributo").tostring
		' Zero or negative ids, like nulls, mean the tax has no plan in this column and are
		' skipped.
		If plano > 0 Then
			BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)
		End If
		' Reset before each remaining column (correcao, multa, juros, their _div counterparts,
		' dividaativa, honorario), each checked the same way, so a value never carries over from
		' the previous column.
		plano = 0
		If Not IsDBNull(row("correcao")) Then
			plano = row("correcao").tostring
		Else
			plano = 0
		End If
		If plano > 0 Then
			BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)
		End If
		plano = 0
		If Not IsDBNull(row("multa")) Then
			plano = row("multa").tostring
		Else
			plano = 0
		End If
		If plano > 0 Then
			BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)
		End If
		plano = 0
		If Not IsDBNull(row("juros")) Then
			plano = row("juros").tostring
		Else
			plano = 0
		End If
		If plano > 0 Then
			BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)
		End If
		plano = 0
		If Not IsDBNull(row("correcao_div")) Then
			plano = row("correcao_div").tostring
		Else
			plano = 0
		End If
		If plano > 0 Then
			BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)
		End If
		plano = 0
		If Not IsDBNull(row("multa_div")) Then
			plano = row("multa_div").tostring
		Else
			plano = 0
		End If
		If plano > 0 Then
			BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)
		End If
		plano = 0
		If Not IsDBNull(row("juros_div")) Then
			plano = row("juros_div").tostring
		Else
			plano = 0
		End If
		If plano > 0 Then
			BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)
		End If
		plano = 0
		If Not IsDBNull(row("dividaativa")) Then
			plano = row("dividaativa").tostring
		Else
			plano = 0
		End If
		If plano > 0 Then
			BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)
		End If
		plano = 0
		If Not IsDBNull(row("honorario")) Then
			plano = row("honorario").tostring
		Else
			plano = 0
		End If
		If plano > 0 Then
			BuscaDadosPlanoLocal(exercicio, plano, sistema, tributo)
		End If
		
		plano = 0
	Next
	Return ""
	Catch ex As Exception
		Return "Erro"
	End Try
	End Function
	
	''' <summary>
	''' Looks up one local plan with its account code and stores it through GravarTMP. sistema and
	''' tributo serve only to name the tax in the message shown when the plan id does not exist for
	''' that exercicio.
	''' </summary>
	Public Sub BuscaDadosPlanoLocal(exercicio As Integer, id_planolocal As Integer, sistema As Integer, tributo As Integer)
		Try
			Dim id_planodecontas As Integer = 0
			Dim ficha As String = ""
			Dim descricao As String = ""
			Dim codigo As String = ""
			
			Dim ds As New DataSet
	' The LEFT JOIN keeps the plan even without a matching tb_planodecontas row; codigo then comes
	' back null and stays "", and a null id_planodecontas stays 0.
	Dim da As New SqlClient.SqlDataAdapter("SELECT tb_planolocal.*,tb_planodecontas.codigo from tb_planolocal "& _
	" LEFT JOIN tb_planodecontas on tb_planolocal.exercicio = tb_planodecontas.exercicio and tb_planolocal.id_planodecontas = tb_planodecontas.id "& _
	" where tb_planolocal.exercicio=@exercicio and tb_planolocal.id=@id_planolocal", conn)
	da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
	da.SelectCommand.Parameters.Add("@id_planolocal", SqlDbType.Int).Value = id_planolocal
	da.Fill(ds)
	If ds.Tables(0).Rows.Count > 0 Then
		Dim rowz As DataRow = ds.Tables(0).Rows(0)
		
		If Not IsDBNull(rowz("id_planodecontas")) Then
		    id_planodecontas = rowz("id_planodecontas").tostring
		End If
		
		ficha = rowz("ficha").tostring
		descricao = rowz("descricao").tostring
		If Not IsDBNull(rowz("codigo")) Then
		    codigo = rowz("codigo").tostring
		End If
		
		GravarTMP(id_planolocal, ficha, id_planodecontas, codigo, descricao, exercicio)
    Else
        MsgBox("Erro de classificação de receita no Sistema: " & sistema & " Tributo: " & tributo)
    End If
	
	Catch ex As Exception
		' Errors are shown, conn is closed, and GerarTemporario goes on with the next plan.
		MsgBox(ex.Message)
		conn.Close()
	End Try
	
End Sub
	
	''' <summary>
	''' Keeps one row per exercicio, plano and current user. When that plano is already recorded, as
	''' when two taxes or two columns share a plan, nothing is inserted and the first ficha, code
	''' and description stay.
	''' </summary>
	Public Sub GravarTMP(plano As Integer, ficha As String, id_planodecontas As Integer, codigo_rubrica As String, descricao As String, exercicio As Integer)
		Dim cmd2 As New SqlClient.SqlCommand("", conn)
	cmd2.CommandText = "Select count(*) from tmp_conferencia_rubricas WHERE exercicio = @exerc and plano = @plan and id_usuario = @usu"
	cmd2.Parameters.Add("@exerc", SqlDbType.Int).Value = exercicio
	cmd2.Parameters.Add("@plan", SqlDbType.Int).Value = plano
	cmd2.Parameters.Add("@usu", SqlDbType.Int).Value = WkCodUsuario
	cmd2.Connection = conn
	If conn.State = ConnectionState.Closed Then
		conn.Open()
	End If
	Dim Contador As Integer 
	Contador = cmd2.ExecuteScalar()
	' The connection is closed after the count and reopened for the write, so this works whether
	' or not conn was open on entry, and it leaves it closed (on an error its caller closes it).
	conn.Close()
	If Contador = 0 Then	
		' The INSERT lists no columns, so the values must follow the table's column order:
		' id_usuario, plano, ficha, id_planodecontas, codigo_rubrica, descricao, exercicio.
		cmd2.CommandText = "INSERT INTO tmp_conferencia_rubricas VALUES (@id_usuario,@plano,@ficha,@id_planodecontas,@codigo_rubrica,@descricao,@exercicio)"
		cmd2.Parameters.Add("@id_usuario", SqlDbType.Int).Value =  WkCodUsuario
		cmd2.Parameters.Add("@plano", SqlDbType.Int).Value =  plano
		cmd2.Parameters.Add("@ficha", SqlDbType.VarChar).Value =  ficha
		cmd2.Parameters.Add("@id_planodecontas", SqlDbType.Int).Value =  id_planodecontas
		cmd2.Parameters.Add("@codigo_rubrica", SqlDbType.VarChar).Value =  codigo_rubrica
		cmd2.Parameters.Add("@descricao", SqlDbType.VarChar).Value =  descricao
        cmd2.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
    End If
	If conn.State = ConnectionState.Closed Then
		conn.Open()
	End If
	cmd2.ExecuteNonQuery()
	conn.Close()
End Sub
	
	''' <summary>
	''' Clears one user's rows for one exercicio; the user comes from the argument, not from
	''' WkCodUsuario as in the other methods.
	''' </summary>
	Public Sub DeletarRegistros(exercicio As Integer, id_usuario As Integer)
		Dim cmd2 As New SqlClient.SqlCommand("", conn)
		cmd2.CommandText = "delete from tmp_conferencia_rubricas WHERE id_usuario = @id_usuario and exercicio = @exercicio"
		cmd2.Parameters.Add("@id_usuario", SqlDbType.Int).Value = id_usuario
		cmd2.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
		cmd2.Connection = conn
		If conn.State = ConnectionState.Closed Then
			conn.Open()
		End If
		cmd2.ExecuteNonQuery()
		conn.Close()
	End Sub
	
End Class
