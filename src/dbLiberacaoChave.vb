Imports System.Data.SqlClient

''' <summary>
''' The access key of the entity (FrmLiberacaoChave): the key typed and the date it releases the
''' system until are kept on the entity's rows in tb_empresa (every year of the same code).
''' </summary>
Public Class dbLiberacaoChave

    ''' <summary>
    ''' The entity's code: that of the year in use, else of the latest year registered.
    ''' </summary>
    Public Function BuscaCodigoEmpresa() As String
        Dim cmd As New SqlCommand("Select top 1 codigo from tb_empresa order by case when exercicio_corrente = @exercicio then 0 else 1 end, exercicio_corrente desc", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim codigo As Object = cmd.ExecuteScalar()
        conn.Close()
        If codigo Is Nothing OrElse IsDBNull(codigo) Then Return ""
        Return codigo.ToString
    End Function

    Public Sub Gravar(ByVal codigo As String, ByVal chave As String, ByVal liberado_ate As Date)
        Dim cmd As New SqlCommand("UPDATE tb_empresa SET chave = @chave, liberado_ate = @liberado_ate WHERE codigo = @codigo", conn)
        cmd.Parameters.Add("@chave", SqlDbType.VarChar, 8).Value = chave
        cmd.Parameters.Add("@liberado_ate", SqlDbType.DateTime).Value = liberado_ate
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = CInt(Val(codigo))
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

End Class
