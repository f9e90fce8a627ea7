Imports System.Data.SqlClient
Imports Arrecadacao

' Module CadSis holds one connection for the whole program, so the test classes run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared fixture of the tests that use the database (collection "Database"): the program's own
''' settings point at the SQL Server stand-in's test catalog (arrecadacao_testes on port 1433 unless
''' ARRECADACAO_TESTES and SQLSERVER_PORT say otherwise), stored as FrmConfiguracaoInicial stores
''' them (user and password through CadSis.Crypt), and busca_parametros_inicial builds CadSis.conn
''' from them. The settings the machine had are put back afterwards.
''' </summary>
Public Class DatabaseFixture
    Implements IDisposable

    Private ReadOnly saved As New Dictionary(Of String, String)

    Public Sub New()
        ' stubs/start-databases.sh reads the same two variables.
        Dim port = Environment.GetEnvironmentVariable("SQLSERVER_PORT")
        Dim values As New Dictionary(Of String, String) From {
            {"tipo", "1"}, {"ip", "127.0.0.1" & If(String.IsNullOrEmpty(port), "", "," & port)},
            {"base", If(Environment.GetEnvironmentVariable("ARRECADACAO_TESTES"), "arrecadacao_testes")},
            {"usuario", CadSis.Crypt("sa")}, {"senha", CadSis.Crypt("testes")}}
        For Each kv In values
            saved(kv.Key) = GetSetting("BWarrecadacao", "Padrao", kv.Key, vbNullChar)
            SaveSetting("BWarrecadacao", "Padrao", kv.Key, kv.Value)
        Next
        Assert.Equal("", CadSis.busca_parametros_inicial())
        ' The catalog as Atualização Banco de Dados leaves it: with the nosso número control table the
        ' program creates there, so no class's numbers depend on which class created it first.
        Call New dbAtualizacao().CriarControleNossoNumero()
    End Sub

    ''' <summary>Runs SQL on the program's connection and returns the first value.</summary>
    Public Shared Function Scalar(sql As String) As Object
        Dim wasOpen = CadSis.conn.State = ConnectionState.Open
        If Not wasOpen Then CadSis.conn.Open()
        Try
            Return New SqlCommand(sql, CadSis.conn).ExecuteScalar()
        Finally
            If Not wasOpen Then CadSis.conn.Close()
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each kv In saved
            If kv.Value = vbNullChar Then
                DeleteSetting("BWarrecadacao", "Padrao", kv.Key)
            Else
                SaveSetting("BWarrecadacao", "Padrao", kv.Key, kv.Value)
            End If
        Next
    End Sub
End Class

<CollectionDefinition("Database")>
Public Class DatabaseCollection
    Implements ICollectionFixture(Of DatabaseFixture)
End Class
