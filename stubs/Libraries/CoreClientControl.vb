' Stand-in for the client of the plant's Core server, a server that these machines lack. The Core's
' orders are kept in <endpoint name>.csv in the CoreData folder beside the program, one order a row:
' EPC hex, material number, finish, ship date (yyyy-MM-dd). Each logged observation is appended to
' <endpoint name>.log beside it. An endpoint with no such file can't be reached.

Namespace RenleTro.CabineTrack.Syritec.Core

    Public Enum ErrorCode
        None
        Unknown
        NotConnected
        NotAuthorized
    End Enum

    Public Class CoreAuthResponse

        Public ReadOnly Code As ErrorCode
        Public Property ErrMsg As String

        Public Sub New(code As ErrorCode, message As String)
            Me.Code = code
            ErrMsg = message
        End Sub

        Public ReadOnly Property IsError As Boolean
            Get
                Return Code <> ErrorCode.None
            End Get
        End Property

    End Class

    Public Class Observation

        Public Enum ObservationType
            Scan
        End Enum

        Public ReadOnly EpcHex As String
        Private ReadOnly Text As String

        Public Sub New(time As Date, epcHex As String, source As String, antenna As Integer, type As ObservationType,
                       userId As String, number As Integer, rssi As String)
            Me.EpcHex = epcHex
            Text = String.Join(",", time.ToString("yyyy-MM-dd HH:mm:ss"), epcHex, source, antenna, type, userId, number, rssi)
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function

    End Class

    Public Class ScanObservationResponse
        Public MATNR As String
        Public Finish As String
        Public BDTER As Date
        Public CurrentTime As String
    End Class

    Public Class CoreClientControl

        Public Delegate Sub ConnectionStatusChangedDelegate(sender As Object, value As Boolean)
        Public Delegate Sub AuthenticationChangedDelegate(sender As Object, value As CoreAuthResponse)

        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        Public Event AuthenticationChanged As AuthenticationChangedDelegate

        Private ReadOnly OrdersFile As String
        Private ReadOnly ObservationLog As String
        Private ReadOnly ActivationKey As String
        Private Authenticated As Boolean

        Public Sub New(endpointName As String, activationKey As String)
            Dim folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CoreData")
            OrdersFile = Path.Combine(folder, endpointName & ".csv")
            ObservationLog = Path.Combine(folder, endpointName & ".log")
            Me.ActivationKey = activationKey
        End Sub

        ''' <summary>
        ''' Connects, then authenticates the reader's activation key: an empty key is refused.
        ''' </summary>
        Public Sub Start()
            If Not File.Exists(OrdersFile) Then
                RaiseEvent ConnectionStatusChanged(Me, False)
                RaiseEvent AuthenticationChanged(Me, New CoreAuthResponse(ErrorCode.NotConnected, "The Core can't be reached."))
                Return
            End If
            RaiseEvent ConnectionStatusChanged(Me, True)
            Authenticated = Not String.IsNullOrEmpty(ActivationKey)
            If Authenticated Then
                RaiseEvent AuthenticationChanged(Me, New CoreAuthResponse(ErrorCode.None, "Authenticated."))
            Else
                RaiseEvent AuthenticationChanged(Me, New CoreAuthResponse(ErrorCode.NotAuthorized, "The reader has no activation key."))
            End If
        End Sub

        Public Sub Shutdown()
            Authenticated = False
        End Sub

        Public Sub ShutdownWithWait(milliseconds As Integer)
            Shutdown()
        End Sub

        ''' <summary>
        ''' Logs the observation and answers with the order of its tag and the Core's current time;
        ''' a tag with no order gets the time only. False while not authenticated.
        ''' </summary>
        Public Function LogScanObservation(observation As Observation, ByRef response As ScanObservationResponse) As Boolean
            If Not Authenticated Then Return False
            File.AppendAllText(ObservationLog, observation.ToString() & Environment.NewLine)
            response = New ScanObservationResponse With {.CurrentTime = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")}
            For Each row In File.ReadLines(OrdersFile)
                Dim fields = row.Split(","c).Select(Function(f) f.Trim()).ToArray()
                If fields.Length = 4 AndAlso String.Equals(fields(0), observation.EpcHex, StringComparison.OrdinalIgnoreCase) Then
                    response.MATNR = fields(1)
                    response.Finish = fields(2)
                    response.BDTER = Date.ParseExact(fields(3), "yyyy-MM-dd", CultureInfo.InvariantCulture)
                    Exit For
                End If
            Next
            Return True
        End Function

    End Class

End Namespace
