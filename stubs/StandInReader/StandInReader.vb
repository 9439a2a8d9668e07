' Stand-in for the Impinj RFID reader, a device that these machines lack.
' Usage: StandInReader.exe [port] [activation key]
' It listens on 127.0.0.1 (port 5084 unless told otherwise) for any number of connections, sends
' each the activation key, then sends every line typed on its standard input to all of them. A
' read is typed as "<antenna> <EPC hex> <RSSI dBm>". It stops at the end of its input.
Module StandInReader

    Private ReadOnly Clients As New List(Of StreamWriter)

    Sub Main(args As String())
        Dim port = If(args.Length > 0, Integer.Parse(args(0)), 5084)
        Dim key = If(args.Length > 1, args(1), "STAND-IN-READER")
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Stand-in reader on 127.0.0.1:{0}. Type reads as: <antenna> <EPC hex> <RSSI dBm>", port)

        Dim acceptor As New Thread(
            Sub()
                Do
                    Dim client As New StreamWriter(listener.AcceptTcpClient().GetStream()) With {.AutoFlush = True}
                    SyncLock Clients
                        client.WriteLine(key)
                        Clients.Add(client)
                    End SyncLock
                Loop
            End Sub) With {.IsBackground = True}
        acceptor.Start()

        Dim line = Console.ReadLine()
        Do While line IsNot Nothing
            SyncLock Clients
                For Each client In Clients.ToArray()
                    Try
                        client.WriteLine(line)
                    Catch ex As IOException
                        Clients.Remove(client)
                    End Try
                Next
            End SyncLock
            line = Console.ReadLine()
        Loop
    End Sub

End Module
