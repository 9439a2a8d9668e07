<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StationTests

    ' Orders of the stand-in Core's sample data (stubs/Libraries/CoreData/netTcp_CoreMain.csv).
    Private Const Oak101 As String = "43000000000000000000000000000101"
    Private Const Cherry102 As String = "43000000000000000000000000000102"
    Private Const Oak103 As String = "43000000000000000000000000000103"
    Private Const NoOrder As String = "43000000000000000000000000000999"

    Private Shared Function Read(epc As String, Optional antenna As Integer = 1, Optional rssi As Integer = -50) As String
        Return String.Format("{0} {1} {2}", antenna, epc, rssi)
    End Function

    ''' <summary>
    ''' Both labels must read GOOD. The Core shows GOOD only when its orders file exists and the
    ''' reader has sent a non-empty activation key.
    ''' </summary>
    Private Shared Function Connected(station As FrmMain) As Boolean
        Return station.lblReaderStatus.Text = "Reader: GOOD" AndAlso station.lblCoreStatus.Text = "Core: GOOD"
    End Function

    ''' <summary>
    ''' Sends the read until the station counts it: a reader control that is still connecting misses
    ''' reads, and the station counts a tag once however often it is read.
    ''' </summary>
    Private Shared Sub SendUntilCounted(reader As Reader, station As FrmMain, line As String, count As Integer)
        ' Sends again only while the count falls short and pumps 300 ms after each send, so a read
        ' that arrives during a reconnect is retried, for up to 30 seconds.
        WaitFor(Function()
                    If station.lblTagCount.Text <> "Tags: " & count Then reader.Send(line) : Pump(300)
                    Return station.lblTagCount.Text = "Tags: " & count
                End Function, 30)
    End Sub

    ''' <summary>
    ''' Starts a station with the stand-in reader, lets reader and Core connect, runs the test on
    ''' them and closes the station.
    ''' </summary>
    Private Shared Sub WithConnectedStation(test As Action(Of Reader, FrmMain), Optional configure As Action(Of AppConfig) = Nothing)
        Dim port = FreePort()
        Using reader As New Reader(port)
            Dim station = StartStation(port, configure)
            WaitFor(Function() Connected(station))
            test(reader, station)
            station.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Start_ShowsStationAndSavedCount_AndConnectsReaderAndCore()
        WithConnectedStation(
            Sub(reader, station)
                ' With the count set to 7 below and the saved count not yet cleared, the label
                ' shows 7. The event log entries are files in the harness's folder.
                Assert.Equal("Scanning Station", station.Text)
                Assert.Equal("Edge Banding", station.lblStationName.Text)
                Assert.Equal("Tags: 7", station.lblTagCount.Text)
                Assert.All({station.PictureBox1.Image, station.picMELLELIO.Image, station.btnMenu.Image, station.Icon}, AddressOf Assert.NotNull)
                Dim entries = New EventLog(FrmMain.EVENTLOGGER_LOGNAME).Entries.Cast(Of EventLogEntry)
                Assert.Contains(entries, Function(e) e.Source = FrmMain.EVENTLOGGER_SOURCE AndAlso e.Message.Contains("Reader has been made"))
                Assert.Contains("Reader Connection Status Changed True", File.ReadAllText(RenleTro.Logger.FileLogger.LogFile))
            End Sub,
            Sub(c)
                c.StationName = "Edge Banding"
                c.Tags_Read_Count = 7
            End Sub)
    End Sub

    <Fact>
    Public Sub Start_ClearsTheSavedCountADayLater()
        ' With the last check a day back and the reset time two hours ago, the reset time falls
        ' between them, so the count is cleared at start and saved as 0.
        Dim station = StartStation(FreePort(), Sub(c)
                                                   c.Tags_Read_Count = 7
                                                   c.Previous_Time_Interval = Date.Now.AddDays(-1)
                                               End Sub)
        Assert.Equal("Tags: 0", station.lblTagCount.Text)
        Assert.Equal(0, SavedSettings().Tags_Read_Count)
        station.Close()
    End Sub

    <Fact>
    Public Sub Settings_AFreshFileResetsTheCountAtNoon()
        ' A new folder has no settings file, so the start writes a fresh one; the window is
        ' disposed without being shown.
        App.CabineTrackDirectory = NewFolder()
        App.CreateMainForm().Dispose()
        Assert.Contains("<add key=""Time_Reset_Count"" value=""12:00"" />", File.ReadAllText(Path.Combine(App.CabineTrackDirectory, "Syritec.ScanningStations.xml")))
    End Sub

    <Fact>
    Public Sub Scan_ShowsNewTagOnTopWithCoreData_AndSavesTheCount()
        WithConnectedStation(
            Sub(reader, station)
                ' The newest read goes on top. Cherry102 is in row 0 with its Core order; Oak101
                ' (257) is in row 1.
                reader.Send(Read(Oak101))
                reader.Send(Read(Cherry102))
                WaitFor(Function() station.dgvTagItems.Rows.Count = 2)
                ' The third cell follows the antenna's user id in these tests: "000" with the
                ' defaults, "ASSEMBLY" for 120 and "FINISH" for 121.
                Assert.Equal({"258", "C", "000", "MAT-10002", "CHERRY", "2027-01-15"}, Row(station, 0).Take(6))
                Assert.NotEmpty(Row(station, 0)(6))
                Assert.Equal("257", Row(station, 1)(0))
                Assert.Equal("Tags: 2", station.lblTagCount.Text)
                Assert.Equal(2, SavedSettings().Tags_Read_Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub Scan_CountsAReReadOnlyAfterRescanResetTime()
        WithConnectedStation(
            Sub(reader, station)
                ' The second Oak101 read comes within the rescan reset time, so it is a duplicate
                ' and the count stays at 2.
                reader.Send(Read(Oak101))
                reader.Send(Read(Oak101))
                reader.Send(Read(Cherry102))
                WaitFor(Function() station.dgvTagItems.Rows.Count = 2)
                Assert.Equal("Tags: 2", station.lblTagCount.Text)
                ' The 2500 ms pause outlasts the rescan reset time set to 2 below, so the next
                ' Oak101 read counts as new (Tags: 3) and moves back to the top.
                Pump(2500)
                reader.Send(Read(Oak101))
                WaitFor(Function() station.lblTagCount.Text = "Tags: 3")
                Assert.Equal("257", Row(station, 0)(0))
            End Sub,
            Sub(c) c.RescanResetTmr = 2)
    End Sub

    <Fact>
    Public Sub Scan_KeepsMaxTagsOnScreen_AndShowsATagWithNoOrder_AndPassesOverAnEPCThatIsNoTag128()
        Dim failed = CloseWhenShown("Exception Thrown")
        WithConnectedStation(
            Sub(reader, station)
                reader.Send(Read(Oak101))
                ' This EPC has 24 digits, not 32, so it decodes as a plain EPC, not a Tag128. The
                ' station must pass over it without counting it or showing the "Exception Thrown"
                ' window.
                reader.Send(Read("300833B2DDD9014000000001"))
                reader.Send(Read(Cherry102))
                reader.Send(Read(NoOrder))
                WaitFor(Function() station.lblTagCount.Text = "Tags: 3")
                Assert.Equal(2, station.dgvTagItems.Rows.Count)
                Assert.Equal({"2457", "C", "000", "", "", ""}, Row(station, 0).Take(6))
                Assert.NotEmpty(Row(station, 0)(6))
                Assert.Equal("258", Row(station, 1)(0))
                Assert.False(failed())
            End Sub,
            Sub(c)
                c.Max_Tags_On_Screen = 2
                c.MsgToggle = True
            End Sub)
    End Sub

    <Fact>
    Public Sub Scan_TakesReadsOnlyFromEnabledAntennasThatReachRxSens()
        WithConnectedStation(
            Sub(reader, station)
                ' Antenna 1 needs -60 dBm, so -65 is dropped and -55 is taken. Antenna 2 is
                ' disabled, so its read is dropped whatever its RSSI. Only Oak103 (259) is left.
                reader.Send(Read(Oak101, 1, -65))
                reader.Send(Read(Cherry102, 2, -40))
                reader.Send(Read(Oak103, 1, -55))
                WaitFor(Function() station.dgvTagItems.Rows.Count = 1)
                ' The extra pump gives any wrongly accepted read time to show up before the count
                ' is checked.
                Pump(500)
                Assert.Equal("Tags: 1", station.lblTagCount.Text)
                Assert.Equal("259", Row(station, 0)(0))
            End Sub,
            Sub(c)
                c.Ant1RxSens_dBm = -60
                c.Ant2Enabled = False
            End Sub)
    End Sub

    <Fact>
    Public Sub FinishChange_AtAnAssemblyStation_ShowsAWarningThatClosesItself()
        Dim warning = Function() Application.OpenForms.OfType(Of FrmMessage).Any(Function(f) f.Visible)
        WithConnectedStation(
            Sub(reader, station)
                ' Two reads that keep the same finish raise no warning. Cherry102 then changes the
                ' finish at this assembly station, which brings up the warning.
                reader.Send(Read(Oak101))
                reader.Send(Read(Oak103))
                WaitFor(Function() station.lblTagCount.Text = "Tags: 2")
                Assert.False(warning())
                reader.Send(Read(Cherry102))
                WaitFor(warning)
                Assert.Equal("ASSEMBLY", Row(station, 0)(2))
                ' With Msg_Warning_Interval at 1, the warning's timer closes it after 1000 ms,
                ' well within the 5 seconds allowed.
                WaitFor(Function() Not warning(), 5)
            End Sub,
            Sub(c)
                c.Ant1UserId = "120"
                c.Msg_Warning_Interval = 1
            End Sub)
    End Sub

    <Fact>
    Public Sub CountReset_WhenTheResetTimePassesBetweenChecks()
        Dim station = StartStation(FreePort(), Sub(c) c.Tags_Read_Count = 5)
        Assert.Equal("Tags: 5", station.lblTagCount.Text)
        ' The reset time is the current minute truncated to HH:mm, which always lies after the
        ' check a minute ago. The 100 ms timer interval makes the next check come quickly.
        App.Configuration.Time_Reset_Count = Date.Now.ToString("HH:mm")
        App.Configuration.Previous_Time_Interval = Date.Now.AddMinutes(-1)
        station.tmrCountResetCheck.Interval = 100
        WaitFor(Function() station.lblTagCount.Text = "Tags: 0")
        Assert.Equal(0, SavedSettings().Tags_Read_Count)
        station.Close()
    End Sub

    <Fact>
    Public Sub CountReset_AcrossMidnight()
        Dim station = StartStation(FreePort(), Sub(c)
                                                   c.Tags_Read_Count = 5
                                                   ' The last check is one minute before a 00:00 reset
                                                   ' time, and the test expects the count cleared
                                                   ' already at start.
                                                   c.Previous_Time_Interval = Date.Today.AddHours(23).AddMinutes(59)
                                                   c.Time_Reset_Count = "00:00"
                                               End Sub)
        Assert.Equal("Tags: 0", station.lblTagCount.Text)
        station.Close()
    End Sub

    <Fact>
    Public Sub Reader_DropsAndReconnects_AndReadsComeBack()
        Dim port = FreePort()
        Dim station As FrmMain
        Using reader As New Reader(port)
            station = StartStation(port)
            WaitFor(Function() Connected(station))
        End Using
        WaitFor(Function() station.lblReaderStatus.Text = "Reader: BAD")
        Using reader As New Reader(port)
            WaitFor(Function() Connected(station), 30)
            ' Reads sent while the new connection is still being made are lost, so the read is
            ' sent until counted.
            SendUntilCounted(reader, station, Read(Oak101), 1)
            station.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Reader_NoAnswer_ShowsTheStartupWarning()
        Dim station = StartStation(FreePort())
        ' Nothing listens on this port, so the shortened startup timer brings up the "Reader
        ' Status" warning, which is closed as soon as it shows.
        station.tmrReaderStartupExpire.Interval = 300
        Dim warned = CloseWhenShown("Reader Status")
        WaitFor(warned)
        Assert.Equal("Reader: BAD", station.lblReaderStatus.Text)
        station.Close()
    End Sub

    <Fact>
    Public Sub Core_RefusesAReaderWithNoActivationKey_AndNoTagIsShown()
        Dim port = FreePort()
        Using reader As New Reader(port, "")
            Dim station = StartStation(port)
            WaitFor(Function() station.lblReaderStatus.Text = "Reader: GOOD" AndAlso station.lblCoreStatus.Text = "Core: BAD")
            reader.Send(Read(Oak101))
            Pump(1000)
            Assert.Equal(0, station.dgvTagItems.Rows.Count)
            Assert.Equal("Tags: 0", station.lblTagCount.Text)
            station.Close()
        End Using
    End Sub

    Private Shared Sub EnterPassword(password As String)
        ' The handler is set up before the menu click because the dialog is modal; the polling
        ' timer still ticks inside its message loop.
        WhenShown("Enter Password", Sub(f)
                                        Dim entry = CType(f, FrmEnterPassword)
                                        entry.txtPassword.Text = password
                                        entry.btnOK.PerformClick()
                                    End Sub)
    End Sub

    Private Shared Sub SetSecret(c As AppConfig)
        ' Stores the SHA-256 hex of "secret", the password that opens Options in the tests below.
        c.InstalledResourceCode = RenleTro.Utility.Security.EncryptStringSHA256("secret")
    End Sub

    <Fact>
    Public Sub Options_WrongPassword_ShowsInvalidEntry_AndRestartsTheReader()
        Dim port = FreePort()
        ' A plain listener takes the reader's place, so the test can see each connection the
        ' reader controls make.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
        listener.Start()
        Dim station = StartStation(port, AddressOf SetSecret)
        Dim before = listener.AcceptTcpClient()
        Dim options = False
        EnterPassword("wrong")
        Dim invalid = CloseWhenShown("Invalid password entry")
        WhenShown("Options", Sub(f) options = True)
        station.mnuOptions.PerformClick()
        Pump(300)
        Assert.True(invalid())
        Assert.False(options)
        ' A second connection comes after the refused password, which shows that the reader was
        ' restarted.
        listener.AcceptTcpClient()
        ' The reader control that ran before is shut down, not left running beside the new one.
        before.ReceiveTimeout = 5000
        ' Read returns 0 at the end of the stream, so the old connection was closed. The receive
        ' timeout makes a live connection fail the test instead of hanging it.
        Assert.Equal(0, before.GetStream().Read(New Byte(0) {}, 0, 1))
        listener.Stop()
        station.Close()
    End Sub

    <Fact>
    Public Sub Options_Cancel_KeepsTheSavedSettings()
        Dim station = StartStation(FreePort(), AddressOf SetSecret)
        Dim options = False
        ' Cancel on the password dialog must not open Options.
        WhenShown("Enter Password", Sub(f) CType(f, FrmEnterPassword).btnCancel.PerformClick())
        WhenShown("Options", Sub(f) options = True)
        station.mnuOptions.PerformClick()
        Assert.False(options)

        EnterPassword("secret")
        WhenShown("Options", Sub(f)
                                 App.Configuration.StationName = "Changed"
                                 ' The name is changed in place, and Cancel makes the Options
                                 ' screen read the saved settings back. The name, the label and
                                 ' the file all keep the name that was there before.
                                 CType(f, FrmOptions).btnCancel.PerformClick()
                             End Sub)
        station.mnuOptions.PerformClick()
        Assert.Equal("Tag Initialization", App.Configuration.StationName)
        Assert.Equal("Tag Initialization", station.lblStationName.Text)
        Assert.Equal("Tag Initialization", SavedSettings().StationName)
        station.Close()
    End Sub

    <Fact>
    Public Sub Options_RightPassword_AppliesAndSavesTheChanges()
        Dim port = FreePort()
        Dim folder = NewFolder()
        Using reader As New Reader(port)
            Dim station = StartStation(port, AddressOf SetSecret, folder)
            WaitFor(Function() Connected(station))
            reader.Send(Read(Oak101))
            WaitFor(Function() station.lblTagCount.Text = "Tags: 1")

            EnterPassword("secret")
            WhenShown("Options", Sub(f)
                                     App.Configuration.StationName = "Door Line"
                                     App.Configuration.Max_Tags_On_Screen = 2
                                     App.Configuration.Ant1UserId = "121"
                                     ' OK writes the settings. The new name shows at once, and the
                                     ' other changes apply to the next reads.
                                     CType(f, FrmOptions).btnOK.PerformClick()
                                 End Sub)
            station.mnuOptions.PerformClick()
            Assert.Equal("Door Line", station.lblStationName.Text)

            ' The reader restarts after Options, so the first read is sent until it is counted.
            SendUntilCounted(reader, station, Read(Cherry102), 2)
            reader.Send(Read(Oak103))
            WaitFor(Function() station.lblTagCount.Text = "Tags: 3")
            Assert.Equal(2, station.dgvTagItems.Rows.Count)
            Assert.Equal("FINISH", Row(station, 0)(2))
            station.Close()

            ' A second start from the same folder must read the settings that OK saved.
            station = StartStation(port, folder:=folder)
            Assert.Equal("Door Line", station.lblStationName.Text)
            Assert.Equal(2, App.Configuration.Max_Tags_On_Screen)
            Assert.Equal("121", App.Configuration.Ant1UserId)
            station.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AntennaPrompt_WhenNoAntennaHasAUserId()
        Dim prompted = CloseWhenShown("Information")
        Dim station = StartStation(FreePort(), Sub(c)
                                                   ' With every antenna UNUSED, the station shows its
                                                   ' "Information" prompt, which the test closes.
                                                   c.Ant1UserId = "UNUSED"
                                                   c.Ant2UserId = "UNUSED"
                                                   c.Ant3UserId = "UNUSED"
                                                   c.Ant4UserId = "UNUSED"
                                               End Sub)
        WaitFor(prompted)
        station.Close()
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheStation()
        Dim station = StartStation(FreePort())
        ' Exit must close and dispose the window before the click returns.
        station.mnuExit.PerformClick()
        Assert.True(station.IsDisposed)
    End Sub

End Class
