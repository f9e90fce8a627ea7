' SQL Server stand-in for Arrecadacao. SQL Server can't be had here, so this small server listens for
' TDS (the SQL Server wire protocol) on 127.0.0.1 and hands every batch and RPC on to PostgreSQL
' through Npgsql, rewriting only the T-SQL that PostgreSQL does not take (TSql.vb) and defining the
' rest as functions in compat.sql.
'   SqlServer [port]                     serve (default port 1433)
'   SqlServer --script <catalog> <file>  run a T-SQL script (GO between batches) on a catalog
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Function Main(args As String()) As Integer
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        AppContext.SetSwitch("Npgsql.EnableSqlRewriting", False)
        If args.Length >= 3 AndAlso args(0) = "--script" Then Return Session.RunScript(args(1), args(2))
        Dim port = If(args.Length > 0, CInt(args(0)), 1433)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port & ", PostgreSQL: " & Session.PgServer.Split(";"c).First(Function(p) p.StartsWith("Host")))
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Call New Session(client).Run()) With {.IsBackground = True}
            t.Start()
        Loop
    End Function
End Module
