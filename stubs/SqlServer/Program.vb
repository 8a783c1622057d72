' Stand-in for SQL Server, for this program's own use only (no SQL Server can be had here).
' It listens on 127.0.0.1 (TCP 1433 by default), speaks the part of TDS 7.4 that the program's
' System.Data.SqlClient uses, and hands the program's SQL to SQLite, one file per database.
' Program.vb: command line, TCP listener (one thread a connection) and SQL Server Browser (UDP 1434).
Module Program
    Public DataFolder As String
    Public Port As Integer = 1433
    Public Verbose As Boolean
    Public NoBrowser As Boolean ' a second instance, such as a test's, leaves UDP 1434 to the first
    Public Const Instance As String = "SQLEXPRESS"

    Function Main(args As String()) As Integer
        DataFolder = Path.Combine(Environment.CurrentDirectory, "data")
        Try
            Dim i = 0
            While i < args.Length
                Select Case args(i).ToLowerInvariant()
                    Case "--port", "-p" : i += 1 : Port = Integer.Parse(args(i))
                    Case "--data", "-d" : i += 1 : DataFolder = Path.GetFullPath(args(i))
                    Case "--verbose", "-v" : Verbose = True
                    Case "--no-browser" : NoBrowser = True
                    Case Else : Throw New ArgumentException(args(i))
                End Select
                i += 1
            End While
        Catch ex As Exception
            Console.Error.WriteLine("usage: mono SqlServer.exe [--port 1433] [--data FOLDER] [--verbose] [--no-browser]")
            Return 2
        End Try
        Console.OutputEncoding = New UTF8Encoding(False)
        Directory.CreateDirectory(DataFolder)
        Dim listener As New TcpListener(IPAddress.Loopback, Port)
        Try
            listener.Start()
        Catch ex As SocketException
            Console.Error.WriteLine("cannot listen on 127.0.0.1:" & Port & ": " & ex.Message)
            Return 1
        End Try
        Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        If Not NoBrowser Then StartBrowser()
        Console.WriteLine("listening on 127.0.0.1:" & Port & ", data in " & DataFolder)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(AddressOf Serve)
            t.IsBackground = True
            t.Start(client)
        Loop
    End Function

    Private Sub Serve(o As Object)
        Dim client As TcpClient = o
        Try
            client.NoDelay = True
            Call New TdsSession(client.GetStream()).Run()
        Catch ex As Exception
            Log("connection ended: " & ex.Message)
        Finally
            client.Close()
        End Try
    End Sub

    Public Sub Log(s As String)
        If Verbose Then Console.WriteLine(s)
    End Sub

    ' SQL Server Browser: answers "where is instance SQLEXPRESS" (0x04 + name) and "list instances"
    ' (0x02, 0x03) with the TCP port of this server.
    Private Sub StartBrowser()
        ' A plain socket (no address reuse), so that a second instance finds the port taken.
        Dim udp As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        Try
            udp.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, False)
            udp.Bind(New IPEndPoint(IPAddress.Loopback, 1434))
        Catch ex As SocketException
            Console.WriteLine("UDP 1434 not available, no SQL Server Browser (" & ex.Message & ")")
            udp.Close()
            Return
        End Try
        Dim t As New Thread(
            Sub()
                Dim buf(1023) As Byte
                Do
                    Try
                        Dim from As EndPoint = New IPEndPoint(IPAddress.Any, 0)
                        Dim req = buf.Take(udp.ReceiveFrom(buf, from)).ToArray()
                        If req.Length = 0 Then Continue Do
                        If req(0) = 4 AndAlso Not String.Equals(Encoding.ASCII.GetString(req, 1, req.Length - 1).TrimEnd(ChrW(0)), Instance, StringComparison.OrdinalIgnoreCase) Then Continue Do
                        If req(0) < 2 OrElse req(0) > 4 Then Continue Do
                        Dim text = "ServerName;" & Environment.MachineName.ToUpperInvariant() & ";InstanceName;" & Instance &
                                   ";IsClustered;No;Version;11.0.2100.60;tcp;" & Port & ";;"
                        Dim body = Encoding.ASCII.GetBytes(text)
                        Dim resp(body.Length + 2) As Byte
                        resp(0) = 5 : resp(1) = CByte(body.Length And 255) : resp(2) = CByte(body.Length >> 8)
                        body.CopyTo(resp, 3)
                        udp.SendTo(resp, from)
                        Log("browser: answered " & from.ToString())
                    Catch ex As Exception
                        Log("browser: " & ex.Message)
                    End Try
                Loop
            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub
End Module
