' Creates the tb_nossonumero_controle table, whose identity column starts at the previous
' nossonumero value read through objGeral and grows by 1.
Imports System.Data.SqlClient

Public Class dbAtualizacao
    Protected objGeral As New dbGeral
    Public Sub CriarControleNossoNumero()
        Dim retorno As String = ""
        Dim nossonumero As Object = objGeral.BuscaNossoNumeroAnt
        retorno = CriarTabela(nossonumero)
    End Sub
    ''' <summary>
    ''' Returns an empty string on success and "erro" on any failure, such as the table already
    ''' existing; conn is closed on both paths.
    ''' </summary>
    Public Function CriarTabela(ByVal nossonumero As Double)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()

            Dim cmCommand2 As New SqlCommand("", conn)
            Dim sqlQuery As String

            sqlQuery = "CREATE TABLE [dbo].[tb_nossonumero_controle] ( " & _
                "[id] [int] IDENTITY (" & nossonumero & ", 1) NOT NULL, " & _
                "[data] [datetime] NULL" & _
                ")"
            cmCommand2.CommandText = sqlQuery
            cmCommand2.Connection = conn
            cmCommand2.ExecuteNonQuery()
            cmCommand2.Connection.Close()

            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "erro"
        End Try
    End Function
End Class
