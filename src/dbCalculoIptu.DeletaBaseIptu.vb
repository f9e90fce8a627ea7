' Marks IPTU calculation rows of one exercise as excluded by stamping the current date and
' WkCodUsuario, rather than deleting them. It targets every row (after a Yes/No prompt), one
' cadastro, or an inclusive cadastro range, and only rows not already excluded.
Imports System.Data.SqlClient
Partial Public Class dbCalculoIptu

    Public Sub DeletaBaseIptu(ByVal Exercicio As Integer, ByVal Cadastro As String, ByVal Cadastro1 As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        ' With both cadastros empty, the whole exercise is affected; No is the default button, and
        ' declining returns before touching the database.
        If Cadastro = "" And Cadastro1 = "" Then
            If MsgBox("Confirma Exclusão Cálculo de Todos os Cadastros?", vbYesNo + vbDefaultButton2, Nothing) = vbYes Then
                cmd.CommandText = "update tb_calculo_iptu set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & " and data_exclusao is null"
            Else
                Exit Sub
            End If
        Else
            ' Exactly one filled value means an exact match, e.g. "", "1050" gives cadastro =
            ' 1050; CDec throws on non-numeric text before any query runs.
            If Cadastro <> "" And Cadastro1 = "" Then
                cmd.CommandText = "update tb_calculo_iptu set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & " and cadastro = @cadastro and data_exclusao is null"
                cmd.Parameters.AddWithValue("@cadastro", CDec(Cadastro))
            End If
            If Cadastro = "" And Cadastro1 <> "" Then
                cmd.CommandText = "update tb_calculo_iptu set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & " and cadastro = @cadastro and data_exclusao is null"
                cmd.Parameters.AddWithValue("@cadastro", CDec(Cadastro1))
            End If
            If Cadastro <> "" And Cadastro1 <> "" Then
                ' Range bounds are inclusive: "100","200" covers 100 through 200; a reversed range
                ' matches nothing.
                cmd.CommandText = "update tb_calculo_iptu set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & " and cadastro >= @cadastro and cadastro <= @cadastro1 and data_exclusao is null"
                cmd.Parameters.AddWithValue("@cadastro", CDec(Cadastro))
                cmd.Parameters.AddWithValue("@cadastro1", CDec(Cadastro1))
            End If
        End If
        cmd.Connection = conn
        Try
            ' The Finally closes conn even if it arrived open, so callers cannot expect it to stay
            ' open.
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
            cmd.Dispose()
        End Try
    End Sub

End Class
