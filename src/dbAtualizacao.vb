''' <summary>
''' Runs database upgrade steps on the shared connection conn; each step reports failure by
''' returning "erro" instead of throwing.
''' </summary>
Public Class dbAtualizacao

    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Gets the previous billing number from dbGeral and creates the control table with its
    ''' identity starting at that value.
    ''' </summary>
    Public Sub CriarControleNossoNumero()
        Dim resultado As String = ""
        Dim nossonumero As Object
        nossonumero = objGeral.BuscaNossoNumeroAnt
        resultado = CriarTabela(nossonumero)
    End Sub
    Public Function CriarTabela(ByVal nossonumero As Double)
        Dim strsql As String
        Dim cmd As SqlClient.SqlCommand
        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd = New SqlClient.SqlCommand("", conn)
            ' The number is joined into the DDL as the IDENTITY seed with a step of 1, so the
            ' first id generated equals it; if the table already exists the CREATE fails and
            ' "erro" is returned.
            strsql = "CREATE TABLE [dbo].[tb_nossonumero_controle] ( [id] [int] IDENTITY (" & nossonumero & ", 1) NOT NULL, [data] [datetime] NULL)"
            cmd.CommandText = strsql
            cmd.Connection = conn
            cmd.ExecuteNonQuery()
            cmd.Connection.Close()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "erro"
        End Try
    End Function


    ''' <summary>
    ''' Imports street-to-neighbourhood links only while tb_logradouro_bairro is empty; a failed
    ''' count also reads as 0, so the import then runs.
    ''' </summary>
    Public Sub CriarLogradouroBairro()
        Dim numero As Object
        numero = ContarLogradouroBairro()
        If numero = 0 Then
            ImportarLogradouroBairro()
        End If
    End Sub
    Public Function ContarLogradouroBairro()
        Dim registros As Integer = 0
        Dim Cmd As SqlClient.SqlCommand
        Try
            Cmd = New SqlClient.SqlCommand("", conn)
            Cmd.CommandText = "Select count(*) from tb_logradouro_bairro"
            Cmd.Connection = conn
            ' Allows the count up to 120 seconds before it fails.
            Cmd.CommandTimeout = 120
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            registros = Cmd.ExecuteScalar
            conn.Close()
            Return registros
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Copies neighbourhood and postcode from each street into tb_logradouro_bairro in a single
    ''' INSERT ... SELECT.
    ''' </summary>
    Public Function ImportarLogradouroBairro()
        Dim strsql As String
        Dim cmd As SqlClient.SqlCommand

        Try
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd = New SqlClient.SqlCommand("", conn)


            ' Streets whose bairro is null or blank are skipped. NOT EXISTS leaves out links
            ' already stored with the same street, bairro and cep, treating two null ceps as
            ' equal, so a repeated run adds no duplicates.
            strsql = "INSERT INTO dbo.tb_logradouro_bairro ( codigo_logradouro, bairro, cep ) " & _
                        "SELECT l.codigo, " & _
                               "l.bairro, " & _
                               "l.cep " & _
                        "FROM dbo.tb_logradouro l " & _
                        "WHERE l.bairro IS NOT NULL " & _
                        "AND LTRIM(RTRIM(l.bairro)) <> '' " & _
                        "AND NOT EXISTS ( SELECT 1 FROM dbo.tb_logradouro_bairro lb " & _
                        "WHERE lb.codigo_logradouro = l.codigo " & _
                        "AND lb.bairro = l.bairro " & _
                        "AND ( lb.cep = l.cep OR (lb.cep IS NULL AND l.cep IS NULL)))"

            cmd.CommandText = strsql
            cmd.Connection = conn
            cmd.ExecuteNonQuery()
            cmd.Connection.Close()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "erro"
        End Try
    End Function
End Class
