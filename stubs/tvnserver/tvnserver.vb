''' <summary>
''' Stand-in for TightVNC's server (tvnserver.exe), which can't be had here. It takes only the
''' command lines that frmMain passes: "-run", which has no desktop to serve and ends at once, and
''' "-controlapp -connect HOST[:PORT]" or "-controlservice -connect HOST[:PORT]", which connects out
''' to a listening viewer (port 5500 when none is given) and sends it the RFB protocol version line.
''' </summary>
Module tvnserver

    Function Main(ByVal args As String()) As Integer
        If args.Length = 1 AndAlso args(0) = "-run" Then
            Console.WriteLine("tvnserver stand-in: no desktop to serve here, the server does not start.")
            Return 0
        End If
        If args.Length <> 3 OrElse (args(0) <> "-controlapp" AndAlso args(0) <> "-controlservice") OrElse args(1) <> "-connect" Then
            Console.WriteLine("tvnserver stand-in: use -run, or -controlapp|-controlservice -connect HOST[:PORT]")
            Return 2
        End If

        Dim host As String = args(2)
        Dim port As Integer = 5500
        If host.Contains(":") Then
            port = CInt(host.Substring(host.LastIndexOf(":") + 1))
            host = host.Substring(0, host.LastIndexOf(":"))
        End If

        Try
            Using client As New Net.Sockets.TcpClient(host, port)
                Dim version As Byte() = Text.Encoding.ASCII.GetBytes("RFB 003.008" & vbLf)
                client.GetStream().Write(version, 0, version.Length)
            End Using
            Console.WriteLine("tvnserver stand-in: connected to {0}:{1} and sent RFB 003.008.", host, port)
            Return 0
        Catch ex As Net.Sockets.SocketException
            Console.WriteLine("tvnserver stand-in: cannot connect to {0}:{1}: {2}", host, port, ex.Message)
            Return 1
        End Try
    End Function

End Module
