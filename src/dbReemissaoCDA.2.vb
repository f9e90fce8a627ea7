''' <summary>
''' Looks up the execution type and execution id linked to a certificate, identified by its year and
''' number, among debt rows not marked deleted.
''' </summary>
Public Class dbReemissaoCDA

    ''' <summary>
    ''' Returns an ArrayList with the type at index 0 and the id at index 1; when no row matches it
    ''' holds "" and 0. On an exception it shows the message and returns the Integer 0 rather than a
    ''' list.
    ''' </summary>
    Public Function BuscaTipoWIDCertidao(ByVal exercicio As Integer, ByVal numero_certidao As Double)
        Dim tipo As String = ""
        Dim id_execucao As Double = 0
        Dim combo As New ArrayList
        Try

            Dim dsTipo As New DataSet
            ' Top 1 with descending id_execucao picks the highest execution id when a certificate
            ' appears in several executions.
            Dim daTipo As New SqlClient.SqlDataAdapter("SELECT top 1 tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.id_execucao, tb_execucao.tipo_execucao FROM tb_execucao_debitos INNER JOIN tb_execucao ON tb_execucao_debitos.id_execucao = tb_execucao.id where tb_execucao_debitos.certidao_exercicio=@exercicio and tb_execucao_debitos.certidao_numero=@cda and tb_execucao_debitos.data_exclusao is null order by tb_execucao_debitos.id_execucao desc", conn)
            daTipo.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            ' The number arrives as a Double and is sent as BigInt.
            daTipo.SelectCommand.Parameters.Add("@cda", SqlDbType.BigInt).Value = numero_certidao
            daTipo.Fill(dsTipo)
            If dsTipo.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow
                row = dsTipo.Tables(0).Rows(0)
                ' A null column keeps its default, "" for the type or 0 for the id.
                If Not IsDBNull(row("tipo_execucao")) Then
                    tipo = row("tipo_execucao")
                End If
                If Not IsDBNull(row("id_execucao")) Then
                    id_execucao = row("id_execucao")
                End If
            Else
                tipo = ""
                id_execucao = 0
            End If
            combo.Add(tipo)
            combo.Add(id_execucao)

            Return combo
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function
End Class
