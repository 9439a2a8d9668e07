' Stand-in for the reader control of an Impinj RFID reader (LLRP), a device that these machines
' lack. It talks to the stand-in reader (stubs/StandInReader) over TCP in lines of text: the first
' line is the reader's activation key, and every further line is one read,
' "<antenna> <EPC hex> <RSSI dBm>".

Namespace RenleTro.RFID.EPCglobal.TDS

    Public Class LLRPControl

        Public Class RFIDMode

            Public Enum RFIDModeIdentifier
                MaxThroughput
                HybridMode
                DenseReader_M4
                DenseReader_M8
                MaxMiller
                AutoSet
                AutoSet_Statid
                AutoSet_Static_Fast
                AutoSet_Static_DRM
            End Enum

            Public Enum RFIDSearchMode
                Reader_Selected
                Single_Target
                Dual_Target
                Single_Target_With_Suppression
            End Enum

            Public Enum RFIDSession
                Session0
                Session1
                Session2
                Session3
            End Enum

            Public ReaderMode As RFIDModeIdentifier
            Public SearchMode As RFIDSearchMode
            Public Session As RFIDSession

        End Class

        Public Enum CtrlState
            Idle
        End Enum

        Public Enum CtrlEventId
            EnableRead
        End Enum

        Public Class TagActivity
            Public Antenna As Integer
            Public EPCTag As EPCEncoding
            Public RSSI As Double
        End Class

        Public Delegate Sub ConnectionStatusChangedDelegate(connected As Boolean)
        Public Delegate Sub StatusChangeDelegate(ctrl As LLRPControl, status As CtrlState)
        Public Delegate Sub TagObservedDelegate(sender As Object, tags As ArrayList)

        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        Public Event StatusChange As StatusChangeDelegate
        Public Event TagsObserved As TagObservedDelegate

        Private ReadOnly Host As String
        Private ReadOnly Port As Integer = 5084
        ''' <summary>
        ''' The enabled antenna ports, each with the receive sensitivity (dBm) that a read must reach.
        ''' </summary>
        Private ReadOnly RxSensByPort As New Dictionary(Of Integer, Integer)
        Private Worker As Thread
        Private Client As TcpClient
        Private ReadEnabled As Boolean
        Private ReportedConnected As Boolean?
        Private _ActivationKey As String
        Private _IsConnected As Boolean
        Private _IsRunning As Boolean

        ''' <summary>
        ''' address is the reader's host, or host:port; LLRP's port 5084 where none is given.
        ''' </summary>
        Public Sub New(address As String)
            Dim parts = address.Split(":"c)
            Host = parts(0)
            If parts.Length > 1 Then Port = Integer.Parse(parts(1))
        End Sub

        Public ReadOnly Property ActivationKey As String
            Get
                Return _ActivationKey
            End Get
        End Property

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return _IsConnected
            End Get
        End Property

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return _IsRunning
            End Get
        End Property

        ''' <summary>
        ''' The stand-in has no radio, so the mode, session and search mode change nothing.
        ''' </summary>
        Public Sub SetRFIDConfig(mode As RFIDMode.RFIDModeIdentifier, session As RFIDMode.RFIDSession, searchMode As RFIDMode.RFIDSearchMode)
        End Sub

        Public Sub ClearAntennaConfiguration()
            SyncLock RxSensByPort
                RxSensByPort.Clear()
            End SyncLock
        End Sub

        ''' <summary>
        ''' The stand-in has no radio, so the transmit power changes nothing.
        ''' </summary>
        Public Sub SetAntennaConfiguration(port As Integer, enabled As Boolean, txPower_dBm As Double, rxSens_dBm As Integer)
            SyncLock RxSensByPort
                If enabled Then
                    RxSensByPort(port) = rxSens_dBm
                Else
                    RxSensByPort.Remove(port)
                End If
            End SyncLock
        End Sub

        ''' <summary>
        ''' Reads are handed on from now on, also over later connections.
        ''' </summary>
        Public Sub EnableRead(id As CtrlEventId)
            ReadEnabled = True
        End Sub

        ''' <summary>
        ''' Connects on a thread of its own, and connects again whenever the connection drops or
        ''' can't be made, until Shutdown.
        ''' </summary>
        Public Sub Start()
            _IsRunning = True
            Worker = New Thread(AddressOf Run) With {.IsBackground = True}
            Worker.Start()
        End Sub

        Public Sub Shutdown()
            _IsRunning = False
            Client?.Close()
        End Sub

        Public Sub ShutdownWithWait(milliseconds As Integer)
            Shutdown()
            Worker?.Join(milliseconds)
        End Sub

        Private Sub Run()
            Do While _IsRunning
                Try
                    Client = New TcpClient()
                    Client.Connect(Host, Port)
                    Using lines As New StreamReader(Client.GetStream())
                        SetConnected(True)
                        _ActivationKey = lines.ReadLine()
                        If _ActivationKey IsNot Nothing Then RaiseEvent StatusChange(Me, CtrlState.Idle)
                        Dim line = lines.ReadLine()
                        Do While line IsNot Nothing
                            Observe(line)
                            line = lines.ReadLine()
                        Loop
                    End Using
                Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
                Finally
                    Client.Close()
                End Try
                ' At the program's end the runtime stops this thread, which must not connect again.
                If Not _IsRunning OrElse Environment.HasShutdownStarted Then Exit Do
                SetConnected(False)
                Thread.Sleep(1000)
            Loop
            _IsConnected = False
        End Sub

        ''' <summary>
        ''' Raises ConnectionStatusChanged when the state differs from the last one raised, and for
        ''' the first state.
        ''' </summary>
        Private Sub SetConnected(connected As Boolean)
            _IsConnected = connected
            If ReportedConnected.HasValue AndAlso ReportedConnected.Value = connected Then Return
            ReportedConnected = connected
            RaiseEvent ConnectionStatusChanged(connected)
        End Sub

        ''' <summary>
        ''' Hands on a read once reading is enabled, from an enabled antenna whose receive sensitivity
        ''' the RSSI reaches. A line that is not a read is passed over.
        ''' </summary>
        Private Sub Observe(line As String)
            Dim fields = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim port, rxSens As Integer
            Dim rssi As Double
            If fields.Length <> 3 OrElse Not Integer.TryParse(fields(0), port) OrElse
               Not Double.TryParse(fields(2), NumberStyles.Float, CultureInfo.InvariantCulture, rssi) Then Return
            SyncLock RxSensByPort
                If Not ReadEnabled OrElse Not RxSensByPort.TryGetValue(port, rxSens) OrElse rssi < rxSens Then Return
            End SyncLock
            Dim read As New TagActivity With {.Antenna = port, .EPCTag = EPCEncoding.FromHex(fields(1)), .RSSI = rssi}
            RaiseEvent TagsObserved(Me, New ArrayList From {read})
        End Sub

    End Class

End Namespace
