' Stand-in for Stimulsoft Reports' dictionary (Stimulsoft.Report.Dictionary): the connections the
' program registers, the template's data sources and its variables.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Namespace Stimulsoft.Report.Dictionary

    Public MustInherit Class StiDatabase
        Friend Name, [Alias], ConnectionString As String

        Protected Sub New(name As String, [alias] As String, connectionString As String)
            Me.Name = name : Me.Alias = [alias] : Me.ConnectionString = connectionString
        End Sub

        Friend MustOverride Function CreateConnection() As DbConnection
        Friend MustOverride Function CreateAdapter(command As DbCommand) As DbDataAdapter
    End Class

    ' SQL Server, through System.Data.SqlClient.
    Public Class StiSqlDatabase
        Inherits StiDatabase

        Public Sub New(name As String, [alias] As String, connectionString As String, Optional promptUserNameAndPassword As Boolean = False)
            MyBase.New(name, [alias], connectionString)
        End Sub

        Friend Overrides Function CreateConnection() As DbConnection
            Return New SqlConnection(ConnectionString)
        End Function

        Friend Overrides Function CreateAdapter(command As DbCommand) As DbDataAdapter
            Return New SqlDataAdapter(CType(command, SqlCommand))
        End Function
    End Class

    ' MySQL (MariaDB here), through MySql.Data.
    Public Class StiMySqlDatabase
        Inherits StiDatabase

        Public Sub New()
            MyBase.New("", "", "")
        End Sub

        Public Sub New(name As String, [alias] As String, connectionString As String, promptUserNameAndPassword As Boolean)
            MyBase.New(name, [alias], connectionString)
        End Sub

        Friend Overrides Function CreateConnection() As DbConnection
            Return New MySqlConnection(ConnectionString)
        End Function

        Friend Overrides Function CreateAdapter(command As DbCommand) As DbDataAdapter
            Return New MySqlDataAdapter(CType(command, MySqlCommand))
        End Function
    End Class

    ' Registered with StiConfig.Services; the MySQL connection needs nothing more here.
    Public Class StiMySqlAdapterService
    End Class

    ' Rows handed by RegData/RegBusinessObject, or read by a StiSqlSource.
    Public Class StiDataSource
        Friend Name As String = ""
        Friend Table As DataTable
    End Class

    Public Class StiSqlSource
        Inherits StiDataSource
        Public Property SqlCommand As String = ""
        Public Property CommandTimeout As Integer = 30
        ' The name of the database (connection) the query runs on.
        Friend DatabaseName As String = ""
    End Class

    Public Class StiVariable
        Friend Name As String = ""
        Public Property ValueObject As Object

        Public Property Value As String
            Get
                Return If(ValueObject Is Nothing, "", ValueObject.ToString())
            End Get
            Set(value As String)
                ValueObject = value
            End Set
        End Property
    End Class

    Public Class StiVariablesCollection
        Inherits List(Of StiVariable)

        ' A name the template doesn't declare is added, so the program may set it.
        Default Public Overloads ReadOnly Property Item(name As String) As StiVariable
            Get
                ' Unlike Stimulsoft's collection, which gives null for a name it doesn't hold,
                ' this lookup ignores case and adds any missing name, so code that tests the
                ' result for Nothing always finds a variable here.
                Dim v = Find(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If v Is Nothing Then
                    v = New StiVariable With {.Name = name}
                    Add(v)
                End If
                Return v
            End Get
        End Property

        Friend Overloads Function Contains(name As String) As Boolean
            Return Exists(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Friend Class StiDataSourcesCollection
        Inherits List(Of StiDataSource)

        Default Friend Overloads ReadOnly Property Item(name As String) As StiDataSource
            Get
                Return Find(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class StiDictionary
        Public ReadOnly Property Databases As New List(Of StiDatabase)
        Friend ReadOnly Property DataSources As New StiDataSourcesCollection
        Public ReadOnly Property Variables As New StiVariablesCollection

        ' Registered data is found by name when the report renders.
        Public Sub Synchronize()
        End Sub
    End Class

End Namespace
