''' <summary>
''' Runs the station as its start does, with a settings folder of its own, and drives its windows
''' from the test's thread.
''' </summary>
Public Module Harness

    ''' <summary>
    ''' The event log entries are kept as files here.
    ''' </summary>
    Public ReadOnly EventLogFolder As String = NewFolder()

    Public Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "station-tests", Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Public Function FreePort() As Integer
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
    End Function

    ''' <summary>
    ''' Closes what an earlier failed test left open, reads the settings from the folder (a new one
    ''' where none is given) as the start does, points
    ''' the reader at the port, sets a daily reset time that can't pass during the test, lets the
    ''' test change the settings, then shows the window.
    ''' </summary>
    Public Function StartStation(port As Integer, Optional configure As Action(Of AppConfig) = Nothing, Optional folder As String = Nothing) As FrmMain
        For Each leftOver In Application.OpenForms.OfType(Of FrmMain).ToArray()
            leftOver.Close()
        Next
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & EventLogFolder)
        App.CabineTrackDirectory = If(folder, NewFolder())
        Dim station = App.CreateMainForm()
        With App.Configuration
            .Impinj_Reader_Address = "127.0.0.1:" & port
            .Previous_Time_Interval = Date.Now
            .Time_Reset_Count = Date.Now.AddHours(-2).ToString("HH:mm")
        End With
        configure?.Invoke(App.Configuration)
        station.Show()
        Return station
    End Function

    ''' <summary>
    ''' The settings as saved in the station's settings file.
    ''' </summary>
    Public Function SavedSettings() As AppConfig
        Dim saved As New AppConfig()
        saved.Initialize(sectionName:=AppConfig.AppConfigName)
        Return saved
    End Function

    ''' <summary>
    ''' Lets the windows run until the condition holds, and fails after the time given.
    ''' </summary>
    Public Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do Until condition() OrElse Date.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(condition(), "timed out")
    End Sub

    ''' <summary>
    ''' Lets the windows run for the time given.
    ''' </summary>
    Public Sub Pump(milliseconds As Integer)
        Dim deadline = Date.Now.AddMilliseconds(milliseconds)
        Do While Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Once a window with this title shows, also inside a modal dialog, hands it to the action.
    ''' </summary>
    Public Sub WhenShown(title As String, action As Action(Of Form))
        Dim poll As New Timer With {.Interval = 100}
        AddHandler poll.Tick,
            Sub()
                Dim shown = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f.Text = title)
                If shown IsNot Nothing Then
                    poll.Dispose()
                    action(shown)
                End If
            End Sub
        poll.Start()
    End Sub

    ''' <summary>
    ''' Closes the window with this title once it shows; the function returned tells whether it has.
    ''' </summary>
    Public Function CloseWhenShown(title As String) As Func(Of Boolean)
        Dim shown = False
        WhenShown(title, Sub(box)
                             shown = True
                             box.Close()
                         End Sub)
        Return Function() shown
    End Function

    Public Function Row(station As FrmMain, index As Integer) As String()
        Return station.dgvTagItems.Rows(index).Cells.Cast(Of DataGridViewCell).Select(Function(c) If(c.Value, "").ToString()).ToArray()
    End Function

End Module

''' <summary>
''' The stand-in reader, run as its own program; lines sent to it go to every connected station.
''' </summary>
Public NotInheritable Class Reader
    Implements IDisposable

    Private ReadOnly Program As Process

    Public Sub New(port As Integer, Optional activationKey As String = "KEY-1")
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StandInReader.exe")
        Dim info As New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}""", exe, port, activationKey)) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Program = Process.Start(info)
        Program.StandardOutput.ReadLine()
    End Sub

    Public Sub Send(line As String)
        Program.StandardInput.WriteLine(line)
        Program.StandardInput.Flush()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Program.StandardInput.Close()
        Program.WaitForExit(5000)
    End Sub

End Class
