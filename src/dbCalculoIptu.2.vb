Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraBars

Partial Public Class dbCalculoIptu


    ''' <summary>
    ''' Cancels a year's IPTU calculations by stamping data_exclusao with the server date and
    ''' usuario_exclusao with WkCodUsuario, only on rows not already cancelled, so rows are kept and
    ''' never re-stamped. The two registration arguments choose the scope: both empty means every
    ''' registration after a Yes/No prompt, one filled means that one registration, and both filled
    ''' means the range between them. The shared conn is opened if closed and closed after the
    ''' update.
    ''' </summary>
    Public Sub DeletaBaseIptu(ByVal Exercicio As Integer, Cadastro As String, Cadastro1 As String)
        Dim Sql As New SqlCommand("", conn)

        If Cadastro = "" And Cadastro1 = "" Then
            ' DefaultButton2 makes No the default answer; No leaves the method before anything
            ' runs.
            If MsgBox("Confirma Exclusão Cálculo de Todos os Cadastros?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                Sql.CommandText = "update tb_calculo_iptu set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & " and data_exclusao is null"
            Else
                Exit Sub
            End If
        End If
        If Cadastro <> "" And Cadastro1 = "" Then
            Sql.CommandText = "update tb_calculo_iptu set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & " and cadastro = @cadastro and data_exclusao is null"
            Sql.Parameters.AddWithValue("@cadastro", Cadastro)
        End If
        ' Filling only the second field works like a single-registration cancel.
        If Cadastro = "" And Cadastro1 <> "" Then
            Sql.CommandText = "update tb_calculo_iptu set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & " and cadastro = @cadastro1 and data_exclusao is null"
            Sql.Parameters.AddWithValue("@cadastro1", Cadastro1)
        End If
        If Cadastro <> "" And Cadastro1 <> "" Then
            ' Both bounds are inclusive.
            Sql.CommandText = "update tb_calculo_iptu set data_exclusao = GETDATE(),usuario_exclusao=" & WkCodUsuario & " where exercicio = " & Exercicio & " and cadastro >= @cadastro and cadastro <= @cadastro1 and data_exclusao is null"
            Sql.Parameters.AddWithValue("@cadastro", Cadastro)
            Sql.Parameters.AddWithValue("@cadastro1", Cadastro1)
        End If

        Sql.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        Try
            Sql.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

    End Sub
End Class
