''' <summary>
''' The program's start, and the station-wide members that FrmMain and AppConfig use.
''' </summary>
Public Module App

    ''' <summary>
    ''' Keys of FrmMain's antenna table, one for each of the reader's four ports.
    ''' </summary>
    Public Const ANT_1 As String = "ANT_1"
    Public Const ANT_2 As String = "ANT_2"
    Public Const ANT_3 As String = "ANT_3"
    Public Const ANT_4 As String = "ANT_4"

    ''' <summary>
    ''' The station's data folder, which holds its settings file.
    ''' </summary>
    Public CabineTrackDirectory As String =
        IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "CabineTrack")

    ''' <summary>
    ''' The station's settings, read from and written to the settings file.
    ''' </summary>
    Public Configuration As AppConfig

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.Run(CreateMainForm())
    End Sub

    ''' <summary>
    ''' Reads the settings and builds the main window with the station's event log.
    ''' </summary>
    Public Function CreateMainForm() As FrmMain
        Configuration = New AppConfig()
        Configuration.Initialize(sectionName:=AppConfig.AppConfigName)
        Return New FrmMain With {.elog = New EventLog(FrmMain.EVENTLOGGER_LOGNAME, ".", FrmMain.EVENTLOGGER_SOURCE)}
    End Function

End Module
