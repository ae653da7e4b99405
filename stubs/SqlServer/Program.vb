' SQL Server stand-in for this machine: not SQL Server. It listens on localhost, speaks the part of
' TDS that SqlClient uses (PRELOGIN answered without encryption, LOGIN7, SQL batch, RPC
' sp_executesql with its parameters, ATTENTION) and hands every statement to PostgreSQL through
' Npgsql. Every answer comes from PostgreSQL.
'
' Settings: --port N (1433 by default) and --postgres "Npgsql connection string" (host and port of
' PostgreSQL, "Host=localhost;Port=5432" by default). The login's user, password and database are
' passed on to PostgreSQL.
Module Program
    Sub Main(args As String())
        Dim port = 1433
        Dim postgres = "Host=localhost;Port=5432"
        For i = 0 To args.Length - 2
            If args(i) = "--port" Then port = CInt(args(i + 1))
            If args(i) = "--postgres" Then postgres = args(i + 1)
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on localhost:" & port)
        Do
            Dim session As New TdsSession(listener.AcceptTcpClient(), postgres)
            Dim worker As New Threading.Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub
End Module
