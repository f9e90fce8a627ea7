' Updates valor_expediente for every tb_cobranca_agua row of one exercicio and resets the
' FrmAguaAtuExpedienteCobranca input fields.
Imports Arrecadacao.CadSis

Public Class dbAguaAtuExpedienteCobranca

    Function gravar(exercicio As Integer, expediente As Decimal)
        Dim erro As String = ""
        Try
            Dim sqlcommand As New SqlClient.SqlCommand("", conn)
            sqlcommand.CommandText = "UPDATE tb_cobranca_agua SET valor_expediente=@valor_expediente WHERE exercicio=@exercicio"
            sqlcommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlcommand.Parameters.Add("@valor_expediente", SqlDbType.Decimal).Value = expediente
            sqlcommand.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            sqlcommand.ExecuteScalar()
            conn.Close()
            Return erro
        Catch ex As Exception
            ' On success the function returns an empty string; on failure it shows a message box
            ' and returns that box's MsgBoxResult instead of text.
            Return MsgBox("Não foi possível atualizar o expediente!" & ex.Message)
        End Try
    End Function
    Public Sub Limpar()
        ' The defaults are WkExercicio and 0.
        FrmAguaAtuExpedienteCobranca.TxtExercicio.Text = WkExercicio
        FrmAguaAtuExpedienteCobranca.TxtExpediente.Text = 0
    End Sub
End Class
