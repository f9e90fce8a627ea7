Public Class dbReemissaoCDA

    ''' <summary>
    ''' Returns an ArrayList holding tipo_execucao (a String) and then id_execucao (a Double) for
    ''' the certificate's enforcement. When no row matches, it returns "" and 0. On an exception it
    ''' shows the error and returns 0 instead of a list.
    ''' </summary>
    Public Function BuscaTipoWIDCertidao(ByVal exercicio As Integer, ByVal numero_certidao As Double) As Object

        Dim tipo_exec As String = ""
        Dim id_exec As Double = 0

        Dim re As New ArrayList
        Try

            Dim ds_cda As New DataSet

            ' TOP 1 with ORDER BY id_execucao DESC picks the highest id_execucao when a
            ' certificate is linked to several non-deleted enforcements.
            Dim da_cda As New SqlClient.SqlDataAdapter("SELECT top 1 tb_execucao_debitos.certidao_exercicio, tb_execucao_debitos.certidao_numero, tb_execucao_debitos.id_execucao, tb_execucao.tipo_execucao FROM tb_execucao_debitos INNER JOIN tb_execucao ON tb_execucao_debitos.id_execucao = tb_execucao.id where tb_execucao_debitos.certidao_exercicio=@exercicio and tb_execucao_debitos.certidao_numero=@cda and tb_execucao_debitos.data_exclusao is null order by tb_execucao_debitos.id_execucao desc", conn)
            da_cda.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da_cda.SelectCommand.Parameters.Add("@cda", SqlDbType.BigInt).Value = numero_certidao
            da_cda.Fill(ds_cda)


            If ds_cda.Tables(0).Rows.Count > 0 Then

                Dim dr_cda As DataRow = ds_cda.Tables(0).Rows(0)

                ' A DBNull column keeps its default of "" or 0.
                If Not IsDBNull(dr_cda("tipo_execucao")) Then tipo_exec = dr_cda("tipo_execucao")
                If Not IsDBNull(dr_cda("id_execucao")) Then id_exec = dr_cda("id_execucao")

            Else
                tipo_exec = ""
                id_exec = 0
            End If

            re.Add(tipo_exec)
            re.Add(id_exec)

            Return re

        Catch ex As Exception

            MsgBox(ex.Message)
            Return 0

        End Try

    End Function

End Class
