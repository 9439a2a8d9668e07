' Runs the main window of an RFID scanning station: it starts a reader control, turns each newly
' reported tag into a grid row and a scan observation sent to a core client, and keeps a running
' tag count. Control moves in a chain. The reader reports Idle, which starts the core client with
' the reader's activation key. The core reports successful authentication, which enables reads.
' Tag events then flow through the TagManager into the grid and the core. Reader and core events
' can arrive on other threads and are re-posted to the UI thread with BeginInvoke. The tag count,
' the previous save time and the window bounds are kept in App.Configuration and written back
' after most changes.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Threading
Imports RenleTro.CabineTrack.Syritec.Core
Imports RenleTro.Logger
Imports RenleTro.Threading
Imports RenleTro.Utility
Imports MELLELIO.CabineTrack.TagStructure
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports RenleTro.RFID.EPCglobal.TDS
Imports RenleTro.CabineTrack.Syritec.Core.Observation

Imports RenleTro.Windows.Forms


#End Region

''' <summary>
''' Every handler that touches controls or the fields below runs on the UI thread. Event handlers
''' first re-post themselves with BeginInvoke when InvokeRequired.
''' </summary>
Public Class FrmMain

#Region "Private Members"

  ' Reader Interface
  Protected mRFIDCtrl As LLRPControl
  ''' <summary>
  ''' Last connection state reported by the reader's ConnectionStatusChanged event. The StatusChange
  ''' handler also writes to it.
  ''' </summary>
  Protected mRFIDCtrl_isConnected As Boolean
  ''' <summary>
  ''' Last state passed to mRFIDCtrl_StatusChange. Idle, together with a connection and no core
  ''' client, triggers CoreCltr_Initialize.
  ''' </summary>
  Protected RFIDCtrlState As LLRPControl.CtrlState


  'TagManager
  Protected Shared mReaderCanError As Boolean = False
  ''' <summary>
  ''' Set when the reader connects and cleared on the next disconnect, so the startup timer is
  ''' re-armed only once per lost connection.
  ''' </summary>
  Protected ReaderConnectionStatusWasConnected As Boolean
  ''' <summary>
  ''' Shared and replaced whenever the daily count reset runs, which discards everything it tracked
  ''' about earlier reads.
  ''' </summary>
  Protected Shared mTagMgr As TagManager
  ''' <summary>
  ''' In-memory copy of App.Configuration.Tags_Read_Count. It is incremented once per new tag shown
  ''' and zeroed by both reset paths.
  ''' </summary>
  Protected numTagsRead As Integer

#End Region


  'Antenna Arrangement for Name
  Private Ant_UserIds As New Dictionary(Of String, String)


  'Core-related Members
  Private DBx As CoreClientControl
  ''' <summary>
  ''' Updated by DBx_ConnectionStatusChanged. DBx_AuthChanged reads it only to tag its log message.
  ''' </summary>
  Private DBx_Connected As Boolean
  ''' <summary>
  ''' Gates all tag processing and, together with the core status label, whether RFID_Initialize
  ''' enables reads.
  ''' </summary>
  Dim CoreAuthenticated As Boolean
  ''' <summary>
  ''' Prevents the first reset branch of CheckCountResetTime from firing again while the clock still
  ''' matches the reset minute.
  ''' </summary>
  Dim TagCountReset_Completed As Boolean
  ''' <summary>
  ''' Finish and station type of the last tag whose response carried a Finish. They start as
  ''' Nothing, so the first tag never raises the change warning.
  ''' </summary>
  Dim material_Finish As String
  Dim material_Finish_Station As String

  'LTT Label Zoomable
  Private Current_zoom As Single
    ''' <summary>
    ''' Used both as the event log source and as the process name that closing and reader
    ''' disconnects search for.
    ''' </summary>
    Public Const EVENTLOGGER_SOURCE As String = "Syritec.ScanningStations"
    Public Const EVENTLOGGER_LOGNAME As String = "Syritec"

    ''' <summary>
    ''' Only its Source is read here, as the first argument to the shared EventLog.WriteEntry calls.
    ''' </summary>
    Public elog As EventLog

  ''' <summary>
  ''' Set on every reader disconnect. The next connect then recreates the reader control before
  ''' marking it GOOD.
  ''' </summary>
  Private DoRingBuff As Boolean


#Region "Form Overrides"

    ''' <summary>
    ''' Loading order matters. Counts and labels are restored before the reader starts. The tag
    ''' manager is created after RFID_Initialize, so tags that arrive before it exists cannot be
    ''' processed.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)

    MyBase.OnLoad(e)


    ' Runs before any logger is added, so anything it logs goes nowhere.
    RestoreWindowState()

    AppLogger.Add(
      New WindowsEventLogLogger(LogLevel.Notification, EVENTLOGGER_SOURCE, EVENTLOGGER_LOGNAME))

    ' A failure in logging setup, reader start or TagManager construction is logged, and loading
    ' continues with the antenna and font setup.
    Try
      If App.Configuration.VerboseLoggingEnabled Then
        AppLogger.Add(New FileLogger(LogLevel.Debug))
      Else
        AppLogger.Add(New FileLogger(LogLevel.Information))
      End If


      RFID_Initialize()

        ' Configuration times are in seconds and are converted to milliseconds. The last argument
        ' uses floating division: RFID_ScanTime_Sec = 5 gives 5000 and 2.5 * 1000 = 2500.
        mTagMgr = New TagManager(0, App.Configuration.RescanResetTmr * 1000, App.Configuration.RFID_ScanTime_Sec * 1000, (App.Configuration.RFID_ScanTime_Sec / 2) * 1000)
    Catch ex As Exception
      AppLogger.LogMsg(LogLevel.Error, "Error Starting Scanning Station Application - ", ex.Message & " - " & ex.ToString)
    End Try


    'Antenna Arrangement for Name
        Ant_UserIds.Add(ANT_1, App.Configuration.Ant1UserId)
        Ant_UserIds.Add(ANT_2, App.Configuration.Ant2UserId)
        Ant_UserIds.Add(ANT_3, App.Configuration.Ant3UserId)
        Ant_UserIds.Add(ANT_4, App.Configuration.Ant4UserId)

        ' Point size used for the cells of each new grid row. Unknown values fall back to 18, the
        ' same as Medium.
        Select Case App.Configuration.View_Font_Size
            Case "Small"
                Current_zoom = 14
            Case "Medium"
                Current_zoom = 18
            Case "Large"
                Current_zoom = 22
            Case Else
                Current_zoom = 18
        End Select

        ' Header fonts are set only for columns 5 and 6. The other headers keep their designer
        ' fonts.
        dgvTagItems.Columns(5).HeaderCell.Style.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        dgvTagItems.Columns(6).HeaderCell.Style.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        ' A fresh installation has all four positions UNUSED. This timer then shows the assignment
        ' prompt once, after the form has appeared.
        If App.Configuration.Ant1UserId = "UNUSED" And
          App.Configuration.Ant2UserId = "UNUSED" And
          App.Configuration.Ant3UserId = "UNUSED" And
          App.Configuration.Ant4UserId = "UNUSED" Then


            tmrAntennaIDReset.Enabled = True

        End If


        ' Starts the periodic check that clears the count at the configured time of day.
        tmrCountResetCheck.Enabled = True

        ' Tag128Factory.Register is called here, before the first tag conversion in
        ' mRFIDCtrl_TagsObserved.
        Tag128Factory.Register()


        Me.Refresh()

  End Sub

  ''' <summary>
  ''' Shutdown order: the window state and time are saved first, then the core client is stopped,
  ''' then the reader. Both stops block the UI thread for several seconds.
  ''' </summary>
  Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)

    MyBase.OnFormClosing(e)

    SaveWindowState()

    CoreCltr_Shutdown()

    mTagMgr = Nothing


    RFID_DeviceDispose()

    ' Ends every process named after the event source that has no main window title. The same
    ' sweep runs when the reader reports a status while disconnected.
    Dim myProcesses As Process() = Process.GetProcessesByName(EVENTLOGGER_SOURCE)

    For Each myProcess As Process In myProcesses
      If myProcess.MainWindowTitle = "" Then
        myProcess.Kill()
      End If
    Next
  End Sub

  Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
    MyBase.OnFormClosed(e)

  End Sub

#End Region

#Region "Form Event Handlers"

  ''' <summary>
  ''' A reader that is not connected or not running is torn down before the menu opens.
  ''' cmsMenu_Closed builds a fresh one when the menu closes.
  ''' </summary>
  Private Sub btnMenu_Click(sender As Object, e As EventArgs) Handles btnMenu.Click

        If mRFIDCtrl.IsConnected = False Or mRFIDCtrl.IsRunning = False Then

            RemoveHandler mRFIDCtrl.ConnectionStatusChanged, AddressOf mRFIDCtrl_ConnectionStatusChanged
            RemoveHandler mRFIDCtrl.StatusChange, AddressOf mRFIDCtrl_StatusChange
            RemoveHandler mRFIDCtrl.TagsObserved, AddressOf mRFIDCtrl_TagsObserved
            mRFIDCtrl.Shutdown()
            mRFIDCtrl = Nothing

        End If
        ' The menu opens upward from the button's top-left corner.
        cmsMenu.Show(btnMenu.PointToScreen(New Point(0, 0)), ToolStripDropDownDirection.AboveRight)

    End Sub

  ''' <summary>
  ''' Recreates the reader only if btnMenu_Click or an options cancel left it as Nothing, so a
  ''' healthy reader is not restarted.
  ''' </summary>
  Private Sub cmsMenu_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles cmsMenu.Closed

    If mRFIDCtrl Is Nothing Then

      RFID_Initialize()

    End If

  End Sub

  ''' <summary>
  ''' The reader is stopped for the whole options session and restarted afterwards, so the new
  ''' antenna, mode and endpoint settings apply to a fresh control.
  ''' </summary>
  Private Sub mnuOptions_Click(sender As Object, e As EventArgs) Handles mnuOptions.Click

    Dim cancelled As Boolean
    Dim response As Boolean

    Try
      ' Cleared so the startup expiry timer stays quiet while the reader is deliberately down.
      ' RFID_Initialize sets it again.
      mReaderCanError = False

      ' shutdown the RFID stuff
      RFID_DeviceDispose()

      ' password validation
      Dim EncryptedValidPassword As String = App.Configuration.InstalledResourceCode

      ' The configured resource code is compared with the SHA-256 form of the typed password
      ' inside CheckPasswordEntry.
      response = CheckPasswordEntry(EncryptedValidPassword, cancelled)

      ' On a wrong password or cancel, CheckPasswordEntry has already restarted the reader, so
      ' returning here leaves the station scanning.
      If response = False Then
        Return
      End If

      ' The endpoint, station and row limit are copied before the dialog so that only settings
      ' that actually changed trigger work afterwards.
      Using myOptionsForm As New FrmOptions((response = False), mRFIDCtrl)

            ' Store current values of DB, Station and tag_on_screen
            Dim bk_corename As String = App.Configuration.CoreEndPointName
            Dim bk_station As String = App.Configuration.StationName
            Dim bk_max_tags As Integer = App.Configuration.Max_Tags_On_Screen

            'SHOW OPTIONS FORM
            myOptionsForm.ShowDialog()


            ' Trimming is needed only when the limit went down. A higher limit lets the grid grow
            ' through new tags.
            If bk_max_tags > App.Configuration.Max_Tags_On_Screen Then

                ' Rows are newest first, so removing at the new limit index trims the oldest rows
                ' until the grid holds no more than the new limit. For example, going from 50 to 20
                ' removes index 20 thirty times.
                Do While dgvTagItems.Rows.Count > App.Configuration.Max_Tags_On_Screen

                    dgvTagItems.Rows.RemoveAt(App.Configuration.Max_Tags_On_Screen)


                Loop


                ' The external scrollbar range is always reset to the row count plus 3 after rows
                ' change, matching the other places that add or clear rows.
                dgvScrollBar.Maximum = dgvTagItems.RowCount + 3


            End If

            ' A changed endpoint drops the core client, and CoreCltr_Shutdown marks the core BAD.
            ' Once the new reader reports Idle, mRFIDCtrl_StatusChange sees DBx as Nothing and
            ' starts a client on the new endpoint.
            If bk_corename <> App.Configuration.CoreEndPointName Then
                'RESTART STREAMING
                CoreCltr_Shutdown()

                ' Start the RFID Reader
                RFID_Initialize()

            Else

                ' Start the RFID Reader
                RFID_Initialize()

            End If

            ' The station label is re-centred because its width follows the new text.
            If bk_station <> App.Configuration.StationName Then

                lblStationName.Text = App.Configuration.StationName
                lblStationName.Left = (Me.Width / 2) - (lblStationName.Width / 2)

            End If


            'PORTION TO CHANGE ANTENNA NAME ON MAIN FORM WHEN CHANGED IN OPTION

            If Ant_UserIds(ANT_1) <> App.Configuration.Ant1UserId Then

                Ant_UserIds(ANT_1) = App.Configuration.Ant1UserId

            End If
            If Ant_UserIds(ANT_2) <> App.Configuration.Ant2UserId Then

                Ant_UserIds(ANT_2) = App.Configuration.Ant2UserId

            End If
            If Ant_UserIds(ANT_3) <> App.Configuration.Ant3UserId Then

                Ant_UserIds(ANT_3) = App.Configuration.Ant3UserId

            End If
            If Ant_UserIds(ANT_4) <> App.Configuration.Ant4UserId Then

                Ant_UserIds(ANT_4) = App.Configuration.Ant4UserId

            End If

            Select Case App.Configuration.View_Font_Size
                Case "Small"
                    Current_zoom = 14
                Case "Medium"
                    Current_zoom = 18
                Case "Large"
                    Current_zoom = 22
                Case Else
                    Current_zoom = 18
            End Select

            'RE-CONFIGURE THE IMPINJ READER ANTENNAS
            Impinj_ConfigureAntennas()

            ' Only the rescan timeout is pushed into the live tag manager. The scan time values
            ' take effect the next time a TagManager is created.
            mTagMgr.Remove_TimeOut = App.Configuration.RescanResetTmr * 1000

        End Using
    Catch ex As Exception

      AppLogger.LogMsg(LogLevel.Error, "Error handling Options change - ", ex)
    End Try

  End Sub

  Private Sub Exit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click

    Me.Close()

  End Sub

  ''' <summary>
  ''' Fires only while mReaderCanError is set, meaning a reader start is pending and no connect has
  ''' disabled the timer. It then reports a failed start.
  ''' </summary>
  Private Sub tmrReaderStartupExpire_Tick(sender As Object, e As EventArgs) Handles tmrReaderStartupExpire.Tick

    If mReaderCanError Then

      tmrReaderStartupExpire.Enabled = False

      AppLogger.LogMsg(LogLevel.Notification, "Timer activated")

      BigMessageBox.Show( _
        "Scanning Station did not start or run correctly." & _
        vbNewLine & vbNewLine & _
        "Please contact RenleTro support or Syritec IT before starting up again.", "Reader Status", _
        MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))

      ' If the reader is still disconnected, the status shows BAD, and the timer is re-armed once
      ' if the reader had been connected earlier.
      If Not mRFIDCtrl.IsConnected Then
        lblReaderStatus.Text = String.Format(lblReaderStatus.Tag.ToString, "BAD")
        lblReaderStatus.BackColor = Color.Red
        lblReaderStatus.ForeColor = Color.White

        If ReaderConnectionStatusWasConnected Then

          tmrReaderStartupExpire.Enabled = True

          ReaderConnectionStatusWasConnected = False

          AppLogger.LogMsg(LogLevel.Notification, "Timer activated 2 ", ReaderConnectionStatusWasConnected.ToString)


        End If

        Dim LogText_Dp As String = "Connection to " & "Scanning Station CABINE TRACK" & " Station #" & App.Configuration.StationName & " Reader has been terminated."
        ' Event ID 4 marks a reader termination, the same ID written by the connection handler.
        EventLog.WriteEntry(elog.Source, LogText_Dp, EventLogEntryType.Information, 4)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Each tick re-evaluates the daily reset and records the current time as the previous check
  ''' time.
  ''' </summary>
  Private Sub tmrCountResetCheck_Tick(sender As Object, e As EventArgs) Handles tmrCountResetCheck.Tick
    CheckCountResetTime()
  End Sub

  Private Sub tmrAntennaIDReset_Tick(sender As Object, e As EventArgs) Handles tmrAntennaIDReset.Tick


    ' Disabled first, so the prompt appears only once even though the timer keeps its interval.
    tmrAntennaIDReset.Enabled = False

    BigMessageBox.Show(
"Assign Reader User ID for each Scanning Position on the Options screen.", "Information",
        MessageBoxButtons.OK,
      MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))

  End Sub

  ''' <summary>
  ''' FirstDisplayedScrollingRowIndex is -1 when no row is shown. The check skips setting it on an
  ''' empty grid.
  ''' </summary>
  Private Sub dgvScrollBar_Scroll(sender As Object, e As ScrollEventArgs) Handles dgvScrollBar.Scroll

    If dgvTagItems.FirstDisplayedScrollingRowIndex >= 0 Then
      dgvTagItems.FirstDisplayedScrollingRowIndex = e.NewValue

    End If

  End Sub

  ''' <summary>
  ''' Keeps the external scrollbar in step when the grid scrolls itself, for example by wheel or
  ''' keyboard.
  ''' </summary>
  Private Sub dgvTagItems_Scroll(ByVal sender As Object, _
         ByVal e As ScrollEventArgs) _
         Handles dgvTagItems.Scroll

    dgvScrollBar.Value = e.NewValue

  End Sub

#End Region

#Region "Window State Handlers"

  ''' <summary>
  ''' Restores only the tag count and the labels. If a day or more has passed since the last saved
  ''' time, the count and grid are cleared, otherwise the saved count is kept.
  ''' </summary>
  Protected Sub RestoreWindowState()

    Dim Current_Time As Date = DateTime.Now

    Dim Prev_Time As Date = App.Configuration.Previous_Time_Interval

    ' TimeSpan.Days counts whole days. A gap of 23 hours keeps the count, and 25 hours clears it.
    Dim diff_date As TimeSpan = Current_Time - Prev_Time

    Dim diff_days As Integer = diff_date.Days

    If diff_days >= 1 Then
      'reset counter
      numTagsRead = 0

      App.Configuration.Tags_Read_Count = 0

      dgvTagItems.Rows.Clear()

      dgvScrollBar.Maximum = dgvTagItems.RowCount + 3

    Else
      'application preference
      numTagsRead = App.Configuration.Tags_Read_Count
    End If

    ' Runs the time-of-day reset check against the saved previous time before the label is drawn,
    ' so a reset minute crossed while closed is caught.
    CheckCountResetTime()
    lblTagCount.Text = String.Format(lblTagCount.Tag.ToString, numTagsRead)
    lblTagCount.Left = (Me.Width / 2) - (lblTagCount.Width / 2)

    lblStationName.Text = App.Configuration.StationName
    lblStationName.Left = (Me.Width / 2) - (lblStationName.Width / 2)

    ' Persists the zeroed count and the new previous time written by CheckCountResetTime.
    App.Configuration.Write()

  End Sub

  ''' <summary>
  ''' RestoreBounds is stored when minimised or maximised, so the saved bounds are always the
  ''' normal-size window.
  ''' </summary>
  Protected Sub SaveWindowState()
    If Me.WindowState = FormWindowState.Normal Then
      App.Configuration.Bounds = Me.Bounds
    Else
      App.Configuration.Bounds = Me.RestoreBounds
    End If
    App.Configuration.WindowState = Me.WindowState
    ' Read on the next start by RestoreWindowState and CheckCountResetTime to decide whether a
    ' reset is due.
    App.Configuration.Previous_Time_Interval = DateTime.Now

    App.Configuration.Write()

  End Sub

#End Region

#Region "Private Helper Function"


  ''' <summary>
  ''' Returns True only when the dialog closes with OK and the hash matches. Cancel sets Cancelled.
  ''' Any exception is logged, and the result is False.
  ''' </summary>
  Protected Function CheckPasswordEntry(
    EncryptedValidPassword As String, Optional ByRef Cancelled As Boolean = False) As Boolean

    Dim PwdValid As Boolean = False
    Try
      Using myPasswordForm As New FrmEnterPassword

        Dim DialogResponse = myPasswordForm.ShowDialog

        If DialogResponse = DialogResult.OK Then

          ' Only the hash of the typed password is compared. The stored configuration value is
          ' expected to be in the same SHA-256 form.
          Dim EncryptedPassword = Security.EncryptStringSHA256(myPasswordForm.Password)
          If EncryptedPassword = EncryptedValidPassword Then
            PwdValid = True
          Else


            MessageBox.Show("The entered password is not valid. Please enter the correct password.", "Invalid password entry", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The caller disposed the reader before asking, so both failure paths restart it here.
            RFID_Initialize()
          End If

        Else
          Cancelled = True

          RFID_Initialize()
        End If
      End Using


    Catch ex As Exception

      AppLogger.LogMsg(LogLevel.Error, "Error, Checking Password - ", ex)

    End Try

    Return PwdValid

  End Function


  ''' <summary>
  ''' Compares zero-padded 24-hour HH:mm strings. Lexical order then matches time order, and "06:00"
  ''' &lt; "06:01" &lt; "23:59".
  ''' </summary>
  Private Sub CheckCountResetTime()

    Dim Current_Time As String = DateTime.Now.ToString("HH:mm")

    Dim Prev_Time As String = App.Configuration.Previous_Time_Interval.ToString("HH:mm")

    ' Fires when the reset time falls between the previous check and now. With a reset time of
    ' 06:00, a previous check at 05:59 and now 06:00, it resets. A second tick at 06:00 matches
    ' again but is blocked by TagCountReset_Completed.
    If App.Configuration.Time_Reset_Count >= Prev_Time And App.Configuration.Time_Reset_Count <= Current_Time And Not TagCountReset_Completed Then

      numTagsRead = 0

      lblTagCount.Text = String.Format(lblTagCount.Tag.ToString, numTagsRead)
      lblTagCount.Left = (Me.Width / 2) - (lblTagCount.Width / 2)

      App.Configuration.Tags_Read_Count = 0

      dgvTagItems.Rows.Clear()

      dgvScrollBar.Maximum = dgvTagItems.RowCount + 3

      mTagMgr = New TagManager(0, App.Configuration.RescanResetTmr * 1000, App.Configuration.RFID_ScanTime_Sec * 1000, (App.Configuration.RFID_ScanTime_Sec / 2) * 1000)


      ' Holds off repeats until a tick no longer matches either branch, which clears the flag.
      TagCountReset_Completed = True

    ElseIf App.Configuration.Time_Reset_Count <= Prev_Time And App.Configuration.Time_Reset_Count <= Current_Time And Current_Time < Prev_Time Then


      ' Midnight wrap branch: now is earlier than the previous check. With a reset time of 00:00,
      ' a previous check at 23:59 and now 00:00, this branch resets even though the first one
      ' cannot.
      numTagsRead = 0

      lblTagCount.Text = String.Format(lblTagCount.Tag.ToString, numTagsRead)
      lblTagCount.Left = (Me.Width / 2) - (lblTagCount.Width / 2)

      App.Configuration.Tags_Read_Count = 0

      dgvTagItems.Rows.Clear()

      dgvScrollBar.Maximum = dgvTagItems.RowCount + 3

      mTagMgr = New TagManager(0, App.Configuration.RescanResetTmr * 1000, App.Configuration.RFID_ScanTime_Sec * 1000, (App.Configuration.RFID_ScanTime_Sec / 2) * 1000)


      TagCountReset_Completed = True

    Else

      ' Cleared once the clock has moved past the reset window, so the next day can reset again.
      TagCountReset_Completed = False

    End If

    ' Always advanced, so the next tick compares only the interval since this check.
    App.Configuration.Previous_Time_Interval = DateTime.Now

    App.Configuration.Write()

  End Sub

#End Region

#Region "RFID Control"

  ''' <summary>
  ''' Builds a new reader control and attaches its handlers before Start, so early connection and
  ''' status events are not missed. The previous control must already be disposed by the caller.
  ''' </summary>
  Private Sub RFID_Initialize()
    ' start a new control
    mRFIDCtrl = New LLRPControl(App.Configuration.Impinj_Reader_Address)

    ' set the mode
    Dim myMode As New LLRPControl.RFIDMode

    ' The configuration stores mode names as text. Unknown or empty values fall back to AutoSet,
    ' Single_Target and Session1.
    Select Case App.Configuration.RFID_ReaderMode
      Case "MaxThroughput" : myMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.MaxThroughput
      Case "HybridMode" : myMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.HybridMode
      Case "DenseReader_M4" : myMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.DenseReader_M4
      Case "DenseReader_M8" : myMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.DenseReader_M8
      Case "MaxMiller" : myMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.MaxMiller
      Case "AutoSet" : myMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.AutoSet
      Case "AutoSet_Statid" : myMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.AutoSet_Statid
      Case "AutoSet_Static_Fast" : myMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.AutoSet_Static_Fast
      Case "AutoSet_Static_DRM" : myMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.AutoSet_Static_DRM
      Case Else : myMode.ReaderMode = LLRPControl.RFIDMode.RFIDModeIdentifier.AutoSet
    End Select

    Select Case App.Configuration.RFID_SearchMode
      Case "Reader_Selected" : myMode.SearchMode = LLRPControl.RFIDMode.RFIDSearchMode.Reader_Selected
      Case "Single_Target" : myMode.SearchMode = LLRPControl.RFIDMode.RFIDSearchMode.Single_Target
      Case "Dual_Target" : myMode.SearchMode = LLRPControl.RFIDMode.RFIDSearchMode.Dual_Target
      Case "Single_Target_With_Suppression" : myMode.SearchMode = LLRPControl.RFIDMode.RFIDSearchMode.Single_Target_With_Suppression
      Case Else : myMode.SearchMode = LLRPControl.RFIDMode.RFIDSearchMode.Single_Target
    End Select


    Select Case App.Configuration.RFID_Session
      Case "Session0" : myMode.Session = LLRPControl.RFIDMode.RFIDSession.Session0
      Case "Session1" : myMode.Session = LLRPControl.RFIDMode.RFIDSession.Session1
      Case "Session2" : myMode.Session = LLRPControl.RFIDMode.RFIDSession.Session2
      Case "Session3" : myMode.Session = LLRPControl.RFIDMode.RFIDSession.Session3
      Case Else : myMode.Session = LLRPControl.RFIDMode.RFIDSession.Session1
    End Select

    ' set the config...
    mRFIDCtrl.SetRFIDConfig(myMode.ReaderMode, myMode.Session, myMode.SearchMode)

    ' add the needed events
    AddHandler mRFIDCtrl.ConnectionStatusChanged, AddressOf mRFIDCtrl_ConnectionStatusChanged
    ' Handlers are attached to each new control and detached in RFID_DeviceDispose. Skipping the
    ' detach would let an old control keep calling into the form.
    AddHandler mRFIDCtrl.StatusChange, AddressOf mRFIDCtrl_StatusChange
    AddHandler mRFIDCtrl.TagsObserved, AddressOf mRFIDCtrl_TagsObserved

    ' start the control
    mRFIDCtrl.Start()

    ' Reads are enabled only if the core is already authenticated and shows GOOD. Otherwise
    ' DBx_AuthChanged enables them when authentication succeeds.
    If CoreAuthenticated And lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "GOOD") Then
      ' set it to accept tags...
      mRFIDCtrl.EnableRead(LLRPControl.CtrlEventId.EnableRead)
    End If

    ' set the timer to check for crashing the program...
    mReaderCanError = True
    ' Arms the startup expiry check. A successful connect disables the timer before it reports an
    ' error.
    tmrReaderStartupExpire.Enabled = True

  End Sub


  ''' <summary>
  ''' Detaches handlers first so that no event reaches the form during shutdown. It then waits up to
  ''' 2 seconds, sleeps 2.5 seconds more and forces Shutdown if the control still runs.
  ''' </summary>
  Private Sub RFID_DeviceDispose()
    Try
      If mRFIDCtrl IsNot Nothing Then

        ' Shutdown the device
        RemoveHandler mRFIDCtrl.ConnectionStatusChanged, AddressOf mRFIDCtrl_ConnectionStatusChanged
        RemoveHandler mRFIDCtrl.StatusChange, AddressOf mRFIDCtrl_StatusChange
        RemoveHandler mRFIDCtrl.TagsObserved, AddressOf mRFIDCtrl_TagsObserved

        ' Both waits block the UI thread, so disposing the reader freezes the window for about 4.5
        ' seconds.
        mRFIDCtrl.ShutdownWithWait(2000)
        System.Threading.Thread.Sleep(2500)

        If mRFIDCtrl.IsRunning Then
          mRFIDCtrl.Shutdown()
        End If

      End If

      ' Reached only when no exception occurs. A throw during shutdown leaves the old reference in
      ' place.
      mRFIDCtrl = Nothing

    Catch ex As Exception

      AppLogger.LogMsg(LogLevel.Error, "Error disposing of device - ", ex.Message & " - " & ex.ToString)

    End Try

  End Sub

  ''' <summary>
  ''' Runs on the UI thread. Connect marks the reader GOOD and configures antennas. Disconnect marks
  ''' it BAD, arms DoRingBuff and may re-arm the startup timer.
  ''' </summary>
  Private Sub mRFIDCtrl_ConnectionStatusChanged(ByVal connected As Boolean)
    Try

      ' Re-posts itself on the UI thread with BeginInvoke, which returns at once, so the reader's
      ' thread never waits on the form.
      If Me.InvokeRequired Then
        Me.BeginInvoke(New LLRPControl.ConnectionStatusChangedDelegate(AddressOf mRFIDCtrl_ConnectionStatusChanged), connected)
      Else

        mRFIDCtrl_isConnected = connected

        AppLogger.LogMsg(LogLevel.Notification, "Reader Connection Status Changed", mRFIDCtrl_isConnected.ToString)

        If connected Then

          ' After a disconnect, the control is recreated on reconnect, which drops anything it had
          ' buffered. The new control raises its own connect event later.
          If DoRingBuff Then

            'dump what ever has been buffered ( if anything )
            RFID_DeviceDispose()
            RFID_Initialize()

            DoRingBuff = False

          End If

          lblReaderStatus.Text = String.Format(lblReaderStatus.Tag.ToString, "GOOD")
          lblReaderStatus.BackColor = Color.LimeGreen
          lblReaderStatus.ForeColor = Color.Black

          ' Must follow RFID_Initialize, which re-arms this timer. Otherwise a healthy reconnect
          ' would later show the startup error.
          tmrReaderStartupExpire.Enabled = False

          ' Antenna settings are pushed on every connect, because a recreated control starts with
          ' none.
          Impinj_ConfigureAntennas()

          ReaderConnectionStatusWasConnected = True


          Dim LogText_Imp As String = "Connection to " & "Scanning Station CABINE TRACK" & " Station #" & App.Configuration.StationName & " Reader has been made."
          ' Event ID 3 marks a reader connection.
          EventLog.WriteEntry(elog.Source, LogText_Imp, EventLogEntryType.Information, 3)



        Else

          lblReaderStatus.Text = String.Format(lblReaderStatus.Tag.ToString, "BAD")
          lblReaderStatus.BackColor = Color.Red
          lblReaderStatus.ForeColor = Color.White

          ' Makes the next connect recreate the reader control before reporting GOOD.
          DoRingBuff = True

          ' The timer is re-armed only on the first disconnect after a connect, so repeated
          ' disconnect events do not restart it.
          If ReaderConnectionStatusWasConnected Then

            tmrReaderStartupExpire.Enabled = True

            ReaderConnectionStatusWasConnected = False

            AppLogger.LogMsg(LogLevel.Notification, "Timer " & "activated 3 ", ReaderConnectionStatusWasConnected.ToString)

          End If

          Dim LogText_Dp As String = "Connection to " & "Scanning Station CABINE TRACK" & " Station #" & App.Configuration.StationName & " Reader has been terminated."
          EventLog.WriteEntry(elog.Source, LogText_Dp, EventLogEntryType.Information, 4)

        End If

      End If

    Catch ex As Exception

      AppLogger.LogMsg(LogLevel.Error, "Error connecting to reader - ", ex.Message & " - " & ex.ToString)


    End Try

  End Sub

  ''' <summary>
  ''' Runs on the UI thread. It records the reported state and, once a connected reader is Idle and
  ''' no core client exists, starts the core client with the reader's activation key.
  ''' </summary>
  Private Sub mRFIDCtrl_StatusChange(ByVal ctrl As LLRPControl, ByVal status As LLRPControl.CtrlState)
    Try

      If Me.InvokeRequired Then
        Me.BeginInvoke(New LLRPControl.StatusChangeDelegate(AddressOf mRFIDCtrl_StatusChange), ctrl, status)
      Else


        ' A status posted with BeginInvoke can arrive after RFID_DeviceDispose has cleared the
        ' control.
        If mRFIDCtrl Is Nothing Then
          Return
        End If


        Dim MyIsConnected As Boolean = mRFIDCtrl.IsConnected
        RFIDCtrlState = status


        If MyIsConnected Then

          Select Case RFIDCtrlState
            Case LLRPControl.CtrlState.Idle

          End Select

        Else


          ' While disconnected, every process named after the event source that has no main window
          ' title is ended.
          Dim MyProcesses As Process() = Process.GetProcessesByName(EVENTLOGGER_SOURCE)

          For Each Myprocess As Process In MyProcesses
            If Myprocess.MainWindowTitle = "" Then
              Myprocess.Kill()
            End If
          Next


    End If


        ' DBx Is Nothing ensures a single core client. A changed endpoint clears DBx in
        ' mnuOptions_Click, so the next Idle state starts a new one.
        If MyIsConnected AndAlso (RFIDCtrlState = LLRPControl.CtrlState.Idle) AndAlso (DBx Is Nothing) Then
          CoreCltr_Initialize(mRFIDCtrl.ActivationKey)
        End If
        mRFIDCtrl_isConnected = True

      End If

    Catch ex As Exception

      AppLogger.LogMsg(LogLevel.Error, "Error during Status Change - ", ex.Message & " - " & ex.ToString)

    End Try

  End Sub

  ''' <summary>
  ''' Clears the reader's antenna list, then sets each of ports 1 to 4 with its enabled flag,
  ''' transmit power and receive sensitivity in dBm from configuration.
  ''' </summary>
  Private Sub Impinj_ConfigureAntennas()

    mRFIDCtrl.ClearAntennaConfiguration()
    mRFIDCtrl.SetAntennaConfiguration(1, App.Configuration.Ant1Enabled, App.Configuration.Ant1TxPower_dBm, App.Configuration.Ant1RxSens_dBm)
    mRFIDCtrl.SetAntennaConfiguration(2, App.Configuration.Ant2Enabled, App.Configuration.Ant2TxPower_dBm, App.Configuration.Ant2RxSens_dBm)
    mRFIDCtrl.SetAntennaConfiguration(3, App.Configuration.Ant3Enabled, App.Configuration.Ant3TxPower_dBm, App.Configuration.Ant3RxSens_dBm)
    mRFIDCtrl.SetAntennaConfiguration(4, App.Configuration.Ant4Enabled, App.Configuration.Ant4TxPower_dBm, App.Configuration.Ant4RxSens_dBm)

  End Sub

  ''' <summary>
  ''' For each tag activity, this looks up the antenna's user ID and asks the TagManager whether the
  ''' tag is new. Only tags reported as NewNoCommit are converted, shown at the top of the grid,
  ''' counted and logged to the core. The core response then fills the row's remaining cells.
  ''' </summary>
  Private Sub mRFIDCtrl_TagsObserved(ByVal sender As Object, ByVal tags As ArrayList)

        ' Records how far the current tag got, so the catch block can choose a message. It is
        ' reset to 0 for each tag.
        Dim ProcessStep As Integer = 0
        Try
            'Sanity Check
            If sender Is Nothing Then
                ' The null checks run on the reader's thread before marshalling, so empty events
                ' are never posted to the UI.
                Return
            End If
            If tags Is Nothing Then
                Return
            End If
            If Me.InvokeRequired Then
                Me.BeginInvoke(New LLRPControl.TagObservedDelegate(AddressOf mRFIDCtrl_TagsObserved), sender, tags)
            Else


                Dim aNonDuplicateNewTag As Tag128 = Nothing
                ' Reads are ignored until the core has authenticated (CoreAuthenticated is set in
                ' DBx_AuthChanged). Tags seen before that are discarded, not held back.
                If tags.Count > 0 And CoreAuthenticated Then

                    ' An exception for one tag ends the whole loop, and the remaining tags in this
                    ' batch are not processed.
                    For Each t As LLRPControl.TagActivity In tags

                        Dim Tag_Avail As Boolean

                        ProcessStep = 0
                        'Local Variable to hold the Antenna description
                        Dim AntenName As String = ""

                        ' Ports 1 to 4 map to the configured user IDs. Any other port is labelled
                        ' UNUSED but is still processed.
                        Select Case t.Antenna
                            Case 1
                                AntenName = Ant_UserIds(ANT_1)
                            Case 2
                                AntenName = Ant_UserIds(ANT_2)
                            Case 3
                                AntenName = Ant_UserIds(ANT_3)
                            Case 4
                                AntenName = Ant_UserIds(ANT_4)
                            Case Else
                                AntenName = "UNUSED"

                        End Select


                        'A tag gets added to the TagManager here based on what class the Tag object is.
                        'Adding a tag simply takes the tag object, and provides some extra information, such as time 
                        'added/seen, and how many times the tag has been "seen" within a specific period of time. 
                        'These values come in handy later on!
                        Dim this_TagStatus As TagManager.TagStatus = mTagMgr.AddTag(t.EPCTag.GetHexStringFull, AntenName)


                        ProcessStep = 1

                        ' Any other status from AddTag skips the tag, with no row, no count and no
                        ' core call.
                        If this_TagStatus = TagManager.TagStatus.NewNoCommit Then


                            ' A Nothing result means the hex could not be converted. Such a tag is
                            ' skipped after the TagManager has already recorded it.
                            aNonDuplicateNewTag = Tag128.TryConvertTagHexToTag128(t.EPCTag.GetHexStringFull)

                            Dim response As ScanObservationResponse = Nothing

                            ProcessStep = 2
                            If aNonDuplicateNewTag IsNot Nothing Then

                                ProcessStep = 3

                                ' The observation is built before the relabelling below, so the
                                ' core receives the configured user ID and not ASSEMBLY or FINISH.
                                Dim newObservation As New RenleTro.CabineTrack.Syritec.Core.Observation(Now(), aNonDuplicateNewTag.GetHexStringFull,
                                                                                                       "IMPINJ", t.Antenna, RenleTro.CabineTrack.Syritec.Core.Observation.ObservationType.Scan, AntenName, 0, t.RSSI.ToString)

                                ' Position user IDs 120, 122, 124, 126 and 130 show as ASSEMBLY,
                                ' and 121, 123, 125, 127 and 131 show as FINISH. These two labels
                                ' also drive the finish change warning below.
                                Select Case AntenName
                                    Case 120, 122, 124, 126, 130
                                        AntenName = "ASSEMBLY"
                                    Case 121, 123, 125, 127, 131
                                        AntenName = "FINISH"
                                End Select


                                ' New rows go in at index 0, so the grid is newest first. Columns
                                ' 3 to 6 stay empty until the core responds.
                                dgvTagItems.Rows.Insert(0, aNonDuplicateNewTag.SeqId, _
                                                            aNonDuplicateNewTag.TagType, _
                                                            AntenName, "")
                                ' Each new row's cells get the font size chosen from
                                ' View_Font_Size. Existing rows keep the size they were created
                                ' with.
                                dgvTagItems.Rows(0).Cells(0).Style.Font = New System.Drawing.Font("Microsoft Sans Serif", Me.Current_zoom, System.Drawing.FontStyle.Regular)

                                dgvTagItems.Rows(0).Cells(1).Style.Font = New System.Drawing.Font("Microsoft Sans Serif", Me.Current_zoom, System.Drawing.FontStyle.Regular)
                                dgvTagItems.Rows(0).Cells(2).Style.Font = New System.Drawing.Font("Microsoft Sans Serif", Me.Current_zoom, System.Drawing.FontStyle.Regular)


                                dgvTagItems.Rows(0).Cells(3).Style.Font = New System.Drawing.Font("Microsoft Sans Serif", Me.Current_zoom, System.Drawing.FontStyle.Regular)
                                dgvTagItems.Rows(0).Cells(4).Style.Font = New System.Drawing.Font("Microsoft Sans Serif", Me.Current_zoom, System.Drawing.FontStyle.Regular)
                                dgvTagItems.Rows(0).Cells(5).Style.Font = New System.Drawing.Font("Microsoft Sans Serif", Me.Current_zoom, System.Drawing.FontStyle.Regular)
                                dgvTagItems.Rows(0).Cells(6).Style.Font = New System.Drawing.Font("Microsoft Sans Serif", Me.Current_zoom, System.Drawing.FontStyle.Regular)


                                'removes the last limit from the display
                                If dgvTagItems.Rows.Count > App.Configuration.Max_Tags_On_Screen Then
                                    ' One row is added per tag, so removing the row at the limit
                                    ' index keeps the grid at Max_Tags_On_Screen. With a limit of
                                    ' 20 and 21 rows, index 20, the oldest row, goes.
                                    dgvTagItems.Rows.RemoveAt(App.Configuration.Max_Tags_On_Screen)
                                End If

                                'Resetting the scrollbar maximum range after adding each tag
                                dgvScrollBar.Maximum = dgvTagItems.RowCount + 3

                                'increment the count for the tag read
                                numTagsRead += 1

                                ' The count is re-centred and persisted after every tag, so a
                                ' restart on the same day resumes from it.
                                lblTagCount.Text = String.Format(lblTagCount.Tag.ToString, numTagsRead)
                                lblTagCount.Left = (Me.Width / 2) - (lblTagCount.Width / 2)


                                App.Configuration.Tags_Read_Count = numTagsRead
                                App.Configuration.Write()

                                ProcessStep = 4

                                ' The core fills the response through the ByRef argument. Cells
                                ' are updated only when the call returns True and a response came
                                ' back.
                                Tag_Avail = DBx.LogScanObservation(newObservation, response)

                                ' A failed log leaves the row with only its sequence, type and
                                ' position columns.
                                If Tag_Avail AndAlso response IsNot Nothing Then

                                    ProcessStep = 5


                                    ' Index 0 is still the row inserted for this tag, because
                                    ' nothing else adds rows between the insert and here.
                                    With dgvTagItems.Rows.SharedRow(0)

                                        If response.MATNR IsNot Nothing Then
                                            .Cells(3).Value = response.MATNR
                                        End If

                                        'checking the Datenull condition during the scanning process

                                        If response.BDTER.ToString("yyyy-MM-dd") <> "0001-01-01" Then
                                            ' An unset BDTER is DateTime.MinValue, which formats
                                            ' as 0001-01-01. Such a date leaves the cell blank.
                                            .Cells(5).Value = response.BDTER.ToString("yyyy-MM-dd")
                                        End If
                                        If response.Finish IsNot Nothing Then
                                            .Cells(4).Value = response.Finish

                                            ' Warns when the finish changes at the same station
                                            ' type. For example, a FINISH read with finish A
                                            ' followed by a FINISH read with finish B shows
                                            ' FrmMessage, while reads at different station types
                                            ' never do.
                                            If response.Finish <> material_Finish And material_Finish <> "" And
                                                ((AntenName = "ASSEMBLY" And material_Finish_Station = "ASSEMBLY") Or (AntenName = "FINISH" And material_Finish_Station = "FINISH")) Then

                                                ' A Msg_Warning_Interval of 0 turns off the pop-up.
                                                ' The finish is still recorded below.
                                                If App.Configuration.Msg_Warning_Interval <> 0 Then

                                                    My.Forms.FrmMessage.Show()

                                                End If

                                            End If


                                            ' Stored after the comparison, so the next tag is
                                            ' compared with this one.
                                            material_Finish = response.Finish
                                            material_Finish_Station = AntenName

                                        End If

                                        ' The response's CurrentTime fills the last column and the
                                        ' last tag label.
                                        .Cells(6).Value = response.CurrentTime


                                        lblLastTagInfo.Text = response.CurrentTime

                                    End With
                                End If

                            End If

                        End If

                    Next

                End If


            End If

        Catch ex As Exception
            ' Pop-ups are shown only when MsgToggle is on. The error is always logged.
            If App.Configuration.MsgToggle = True Then
                Dim MsgBox_str As String = ""
                ' The message chosen follows ProcessStep, the last step the failing tag reached.
                Select Case ProcessStep
                    Case 0
                        MsgBox_str = "User has specified not to receive warning when Tags are read. [Config]"
                    Case 1
                        MsgBox_str = "Failure to capture new tag from antenna [Reader]"
                    Case 2
                        MsgBox_str = "Tag is not unique [Config]"
                    Case 3
                        MsgBox_str = "Tag is unable to be converted to TagID [Config]"
                    Case 4
                        MsgBox_str = "Tag cannot be interpreted [Config]"
                    Case 5
                        MsgBox_str = "Error in connection with Weblink [Config]"
                End Select
                BigMessageBox.Show(MsgBox_str, "Exception Thrown", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            End If
            AppLogger.LogMsg(LogLevel.Error, "Error During Tag Observation - ", ex)

        End Try

    End Sub


#End Region

#Region "Core Control"

  ''' <summary>
  ''' Stops and drops any existing core client, waiting half a second. It then creates a new one for
  ''' the configured endpoint with the reader's activation key and starts it after attaching
  ''' handlers.
  ''' </summary>
  Private Sub CoreCltr_Initialize(ByVal activationKey As String)
    Try
      If DBx IsNot Nothing Then
        DBx.Shutdown()
        System.Threading.Thread.Sleep(500)
        DBx = Nothing
      End If


      ' Set up the client connection
      DBx = New CoreClientControl(App.Configuration.CoreEndPointName, activationKey)


      ' Attached before Start, so the first connection and authentication events reach the form.
      AddHandler DBx.ConnectionStatusChanged, AddressOf DBx_ConnectionStatusChanged
      AddHandler DBx.AuthenticationChanged, AddressOf DBx_AuthChanged


      DBx.Start()

    Catch ex As Exception
      AppLogger.LogMsg(LogLevel.Error, "Error connecting to Core - ", ex.Message & " - " & ex.ToString)

    End Try

  End Sub

  ''' <summary>
  ''' Detaches handlers, waits up to 2 seconds plus a 2.5-second sleep on the UI thread, then calls
  ''' Shutdown. It always clears DBx and marks the core BAD.
  ''' </summary>
  Private Sub CoreCltr_Shutdown()
    Try
      If DBx IsNot Nothing Then
        RemoveHandler DBx.ConnectionStatusChanged, AddressOf DBx_ConnectionStatusChanged
        RemoveHandler DBx.AuthenticationChanged, AddressOf DBx_AuthChanged

        DBx.ShutdownWithWait(2000)
        System.Threading.Thread.Sleep(2500)

        DBx.Shutdown()

      End If

      DBx = Nothing

      ' RFID_Initialize also checks this label, so after a shutdown, reads stay disabled on the
      ' next reader start until DBx_AuthChanged reports success again.
      lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "BAD")
      lblCoreStatus.BackColor = Color.Red
      lblCoreStatus.ForeColor = Color.White

    Catch ex As Exception

      AppLogger.LogMsg(LogLevel.Error, "Error shutting down connection to Core - ", ex.Message & " - " & ex.ToString)

    End Try

  End Sub


#End Region

#Region "Event Control"


  ''' <summary>
  ''' Runs on the UI thread. It updates CoreAuthenticated and the core status label and, on success,
  ''' tells the reader to start reading.
  ''' </summary>
  Private Sub DBx_AuthChanged(sender As Object, value As CoreAuthResponse)
    Try

      If Me.InvokeRequired Then
        Me.BeginInvoke(New CoreClientControl.AuthenticationChangedDelegate(AddressOf DBx_AuthChanged), sender, value)
      Else

        ' A missing response is treated as an Unknown error, so authentication counts as failed.
        If value Is Nothing Then
          value = New CoreAuthResponse(ErrorCode.Unknown, "No error object")
        End If
        AppLogger.LogMsg(LogLevel.Notification, "Core Authentication Status Changed", value.ErrMsg.ToString)

        ' Marks the log text when the core connection is down. The authentication result is
        ' unaffected.
        If Not DBx_Connected Then
          value.ErrMsg &= " - |alternate| text"
        End If
        ' CoreAuthenticated gates tag processing in mRFIDCtrl_TagsObserved, so a failed
        ' authentication stops new tags from being shown or counted.
        CoreAuthenticated = Not value.IsError

        If CoreAuthenticated Then
          lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "GOOD")
          lblCoreStatus.BackColor = Color.LimeGreen
          lblCoreStatus.ForeColor = Color.Black


          ' This is the second place where reads are enabled, covering a core that authenticates
          ' after the reader has started.
          mRFIDCtrl.EnableRead(LLRPControl.CtrlEventId.EnableRead)

          ' Event ID 1 is written on core authentication success and ID 2 on failure.
          Dim LogText_Cr As String = "Connection to " & "Scanning Station CABINE TRACK" & " Station #" & App.Configuration.StationName & " Reader has been made."
          EventLog.WriteEntry(elog.Source, LogText_Cr, EventLogEntryType.Information, 1)

        Else
          lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "BAD")
          lblCoreStatus.BackColor = Color.Red
          lblCoreStatus.ForeColor = Color.White

          Dim LogText_Error As String = "Connection to " & "Scanning Station CABINE TRACK" & " Station #" & App.Configuration.StationName & " Reader has been terminated."
          EventLog.WriteEntry(elog.Source, LogText_Error, EventLogEntryType.Information, 2)


        End If

      End If

    Catch ex As Exception
      AppLogger.LogMsg(LogLevel.Error, "Error Changing DB auth status - ", ex.Message & " - " & ex.ToString)
    End Try

  End Sub


  ''' <summary>
  ''' Runs on the UI thread and only records the core connection flag that DBx_AuthChanged reads.
  ''' </summary>
  Private Sub DBx_ConnectionStatusChanged(sender As Object, value As Boolean)
    Try

      If Me.InvokeRequired Then
        Me.BeginInvoke(New CoreClientControl.ConnectionStatusChangedDelegate(AddressOf DBx_ConnectionStatusChanged), sender, value)
      Else
        AppLogger.LogMsg(LogLevel.Notification, "Core Connection Status Changed", value.ToString)
        ' No status label or reading state changes here. Only authentication events change them.
        DBx_Connected = value

      End If

    Catch ex As Exception
      AppLogger.LogMsg(LogLevel.Error, "Error changing the Connection Status in DB - ", ex.Message & " - " & ex.ToString)
    End Try

  End Sub


#End Region

End Class
