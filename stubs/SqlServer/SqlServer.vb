' Stand-in for the SQL Server that the site reads, not SQL Server itself: a small server on
' 127.0.0.1 that speaks the part of the TDS protocol that SqlClient uses and hands the SQL to an
' in-memory SQLite database. At start it runs the schema file and any further .sql files named
' on its command line. Usage: SqlServer PORT SCHEMA.sql [DATA.sql ...]
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module SqlServer

    Sub Main(args As String())
        Dim motor As New Motor()
        For Each archivo As String In args.Skip(1)
            motor.EjecutarScript(File.ReadAllText(archivo))
        Next
        Dim escucha As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        escucha.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1," & args(0))
        Do
            Dim cliente As TcpClient = escucha.AcceptTcpClient()
            Dim hilo As New Thread(Sub() Call New Sesion(cliente, motor).Atender())
            hilo.IsBackground = True
            hilo.Start()
        Loop
    End Sub

End Module
