' Holds the scanning station's persistent settings: window placement, logging and purge periods,
' plant, line and product identifiers, GTIN encoding values, printer and reader addresses, RFID
' reader and per-antenna radio settings, and scan and message timing. The constructor first fills
' the fixed GTIN values and then calls SetDefaults, which copies the default constants into their
' properties. Properties that SetDefaults does not touch keep the .NET default for their type
' until a value is loaded or assigned. OnCreateDefaultProvider tells the Westwind AppConfiguration
' base where the settings live: an XML file in the application directory, which is created if it
' is missing.
Imports Westwind.Utilities.Configuration

''' <summary>
''' Inherits AppConfiguration so the base class reads and writes these public properties through the
''' provider returned by OnCreateDefaultProvider, instead of this class doing its own file handling.
''' </summary>
Public Class AppConfig
    Inherits AppConfiguration

    Friend Const AppConfigName As String = "CabineTrack.Syritec.ScanningStations"

    ''' <summary>
    ''' A Rectangle is a structure, so it cannot be declared Const. A ReadOnly field holds the
    ''' default instead, with zero position and zero size.
    ''' </summary>
    Private ReadOnly WindowDefaultbounds As New Rectangle(0, 0, 0, 0)
    Private Const WindowDefaultState As FormWindowState = FormWindowState.Normal
    Private Const VerboseLoggingDefault As Boolean = False

    Private Const CoreConnectionSessionKeyDefault As String = "YOUR_CORE_SESSION_KEY"

    Private Const PortalObservationsPurgeDaysDefault As Integer = 180
    Private Const ObservationLogPurgeDaysDefault As Integer = 180

    Private Const CoreEndPointNameDefault As String = "netTcp_CoreMain"
    Private Const StationNameDefault As String = "Tag Initialization"

    Private Const PrinterIPAddressDefault As String = "172.16.0.2"
    Private Const MessageTimeOut_SecondsDefault As Integer = 10
    Private Const PlantCodeDefault As String = "Oklahoma City"
    Private Const PlantValueDefault As Integer = 1
    Private Const LineCodeDefault As String = "Recode"
    Private Const LineValueDefault As Integer = 5
    Private Const SKUCodeDefault As String = ""
    Private Const GTINValueDefault As Long = 0

    Private Const G400IPAddressDefault As String = "172.16.0.2"

    Private Const InstalledResourceCodeDefault As String = "AutoSet"

    Private Const RFID_ReaderMode_Default As String = "Dual_Target"
    Private Const RFID_SearchMode_Default As String = "Session1"
    Private Const RFID_ROSpecTriggerDuration_Default As Integer = 10
    Private Const RFID_Session_Default As String = "000"

    ''' <summary>
    ''' Transmit power is a Double, so fractional dBm values can be stored, while receive
    ''' sensitivity is an Integer. One pair of constants serves all four antennas.
    ''' </summary>
    Private Const AntTxPower_dBm_Default As Double = 22
    Private Const AntRxSens_dBm_Default As Integer = -70

    Private Const RFID_ScanTime_Sec_Default As Integer = 300
    Private Const RescanResetDefault As Integer = 30
    ''' <summary>
    ''' The reset time is kept as text, while Previous_Time_Interval holds the same time of day as a
    ''' Date. A VB date literal that has only a time gets the first day of year 1 as its date part,
    ''' so any comparison with a present-day Date finds it earlier.
    ''' </summary>
    Private Const Time_Reset_Count_Default As String = "12:00"
    Private Const Previous_Time_Interval_Default As Date = #12:00:00 PM#
    Private Const Tags_Read_Count_Default As Integer = 0
    Private Const Msg_Warning_Interval_Default As Integer = 5
    Private Const TagRemoveFromList_Default As Integer = 300
    Private Const DuplicateTagRead_Default As Integer = 300
    Private Const Max_Tags_On_Screen_Default As Integer = 10
    Private Const View_Font_Size_Default As String = "Medium"
    Private Const OverrideProduct_Default As Boolean = False
    Private Const MsgToggle_Default As Boolean = False
    Private Const WriteTimeOut_sec_Default As Integer = 60

    ''' <summary>
    ''' Resets the settings to the constants above, and the constructor calls it so a new instance
    ''' has usable values before anything is loaded. It leaves alone the four GTIN values, the G400
    ''' address and port, the product family, value and description, TampDelay, TagOnBundle and the
    ''' pallet and tag-on-bundle counters. Calling it on a live instance therefore keeps those
    ''' values as they were.
    ''' </summary>
    Public Sub SetDefaults()
        Bounds = WindowDefaultbounds
        WindowState = WindowDefaultState
        InstalledResourceCode = InstalledResourceCodeDefault
        PortalObservationsPurgeDays = PortalObservationsPurgeDaysDefault
        ObservationLogPurgeDays = ObservationLogPurgeDaysDefault
        VerboseLoggingEnabled = VerboseLoggingDefault
        PlantCode = PlantCodeDefault
        PlantValue = PlantValueDefault
        LineCode = LineCodeDefault
        LineValue = LineValueDefault
        SKUCode = SKUCodeDefault
        GTINValue = GTINValueDefault
        CoreEndPointName = CoreEndPointNameDefault
        StationName = StationNameDefault
        'product printing'
        PrinterIPAddress = PrinterIPAddressDefault
        MessageTimeOut_Seconds = MessageTimeOut_SecondsDefault
        ' CurrentDate gets a fixed literal rather than the clock, so its default does not depend
        ' on when the instance is created.
        CurrentDate = New Date(2021, 12, 14)
        Impinj_Reader_Address = PrinterIPAddressDefault
        RFID_ReaderMode = RFID_ReaderMode_Default
        RFID_SearchMode = RFID_SearchMode_Default
        RFID_Session = RFID_Session_Default
        RFID_ROSpecTriggerDuration = RFID_ROSpecTriggerDuration_Default
        Time_Reset_Count = Time_Reset_Count_Default
        ' Tags_Read_Count is the only counter that SetDefaults resets. PalletsProducedCnt and
        ' TagsOnBundleCnt keep their values.
        Tags_Read_Count = Tags_Read_Count_Default ' set to 0'
        Previous_Time_Interval = Previous_Time_Interval_Default
        Msg_Warning_Interval = Msg_Warning_Interval_Default 'warnings disapear after 5 seconds'
        Max_Tags_On_Screen = Max_Tags_On_Screen_Default ' only display 10 tags at a time on the Scan screen'
        View_Font_Size = View_Font_Size_Default 'controls display text font size'
        ' Each antenna gets the same default power and sensitivity, starts enabled and gets the
        ' user id "000". All four blocks must change together when one of these defaults changes.
        Ant1TxPower_dBm = AntTxPower_dBm_Default
        Ant1RxSens_dBm = AntRxSens_dBm_Default
        Ant1Enabled = True
        Ant1UserId = "000"
        Ant2TxPower_dBm = AntTxPower_dBm_Default
        Ant2RxSens_dBm = AntRxSens_dBm_Default
        Ant2Enabled = True
        Ant2UserId = "000"
        Ant3TxPower_dBm = AntTxPower_dBm_Default
        Ant3RxSens_dBm = AntRxSens_dBm_Default
        Ant3Enabled = True
        Ant3UserId = "000"
        Ant4TxPower_dBm = AntTxPower_dBm_Default
        Ant4RxSens_dBm = AntRxSens_dBm_Default
        Ant4Enabled = True
        Ant4UserId = "000"
        TagRemoveFromList = TagRemoveFromList_Default 'default 300 seconds'
        DuplicateTagRead = DuplicateTagRead_Default 'default 300 seconds'
        OverrideProduct = OverrideProduct_Default ' allows override of product identification
        RFID_ScanTime_Sec = RFID_ScanTime_Sec_Default 'default 300 seconds = 5 minutes'
        RescanResetTmr = RescanResetDefault
        WriteTimeOut_sec = WriteTimeOut_sec_Default
        MsgToggle = MsgToggle_Default 'for testing there was a problem with the animation at the end'
    End Sub

    ''' <summary>
    ''' Sets the GTIN encoding values first and then applies the remaining defaults. SetDefaults
    ''' never writes the GTIN properties, so the two steps do not overwrite each other. Values read
    ''' later through the provider replace any of these.
    ''' </summary>
    Public Sub New()
        ' The UL suffix makes the literal a ULong, which matches the property type without a
        ' conversion.
        GTINCompanyPrefix = 87928000UL
        GRINPartition = 3 'GRINPartition 96 bit'
        GTINFilter = 1 'GTINFilter [Full GTIN] 96 bit'
        GTINReferecnce = 0UL

        SetDefaults()
    End Sub

    ''' <summary>
    ''' The AppConfiguration base class calls this to build the provider that reads and writes this
    ''' object. The section name it receives is passed through unchanged, and the settings file sits
    ''' in the application directory.
    ''' </summary>
    Protected Overrides Function OnCreateDefaultProvider(sectionName As String, configData As Object) As IConfigurationProvider

        Dim provider As New ConfigurationFileConfigurationProvider(Of AppConfig)

        ' The directory is created before the provider is used because the provider writes the XML
        ' file into it, and writing a file into a missing folder fails.
        If Not IO.Directory.Exists(CabineTrackDirectory) Then
            IO.Directory.CreateDirectory(CabineTrackDirectory)
        End If

        provider.ConfigurationSection = sectionName

        ' Path.Combine joins the directory and the file name and adds a separator if one is
        ' needed, so every instance reads and writes the same file.
        provider.ConfigurationFile = IO.Path.Combine(CabineTrackDirectory, "Syritec.ScanningStations.xml")

        ' The provider applies this key to the properties named in PropertiesToEncrypt.
        provider.EncryptionKey = "YOUR_ENCRYPTION_KEY"
        provider.PropertiesToEncrypt = ""

        Return provider
    End Function

#Region "General Application Settings"

    Private _Bounds As Rectangle

    ''' <summary>
    ''' Rectangle is a value type, so the getter returns a copy. Changing a member of the returned
    ''' value leaves the stored bounds unchanged, so the whole rectangle must be assigned back. Like
    ''' every setter in this class, the setter stores the value as given, with no range or format
    ''' check.
    ''' </summary>
    Public Property Bounds() As Rectangle
        Get
            Return _Bounds
        End Get
        Set
            _Bounds = Value
        End Set
    End Property

    Private _WindowState As FormWindowState

    Public Property WindowState() As FormWindowState
        Get
            Return _WindowState
        End Get
        Set
            _WindowState = Value
        End Set
    End Property

    ' special definition for VerboseLogging we'll use it
    ' to turn on full request logging to the Admin access log
    Private _VerboseLoggingEnabled As Boolean

    Public Property VerboseLoggingEnabled() As Boolean
        Get
            Return _VerboseLoggingEnabled
        End Get
        Set
            _VerboseLoggingEnabled = Value
        End Set
    End Property

    Private _InstalledResourceCode As String

    Public Property InstalledResourceCode() As String
        Get
            Return _InstalledResourceCode
        End Get
        Set
            _InstalledResourceCode = Value
        End Set
    End Property

    Private _PortalObservationsPurgeDays As Integer

    Public Property PortalObservationsPurgeDays() As Integer
        Get
            Return _PortalObservationsPurgeDays
        End Get
        Set
            _PortalObservationsPurgeDays = Value
        End Set
    End Property

    Private _ObservationLogPurgeDays As Integer

    Public Property ObservationLogPurgeDays() As Integer
        Get
            Return _ObservationLogPurgeDays
        End Get
        Set
            _ObservationLogPurgeDays = Value
        End Set
    End Property

#End Region

#Region "ScanningStation Consumer Settings"
    Private _CoreEndPointName As String

    Public Property CoreEndPointName() As String
        Get
            Return _CoreEndPointName
        End Get
        Set
            _CoreEndPointName = Value
        End Set
    End Property

    Private _StationName As String

    Public Property StationName() As String
        Get
            Return _StationName
        End Get
        Set
            _StationName = Value
        End Set
    End Property

#End Region

#Region "G mprint400"
    ''' <summary>
    ''' Neither G400IPAddress nor G400IPPort is set by SetDefaults, so a new instance has Nothing
    ''' and 0 here until the file or a caller supplies values.
    ''' </summary>
    Private _G400IPAddress As String

    Public Property G400IPAddress() As String
        Get
            Return _G400IPAddress
        End Get
        Set
            _G400IPAddress = Value
        End Set
    End Property

    Private _G400IPPort As Integer

    Public Property G400IPPort() As Integer
        Get
            Return _G400IPPort
        End Get
        Set
            _G400IPPort = Value
        End Set
    End Property
#End Region

#Region "Label Printer settings"
    Private _PrinterIPAddress As String

    Public Property PrinterIPAddress() As String
        Get
            Return _PrinterIPAddress
        End Get
        Set
            _PrinterIPAddress = Value
        End Set
    End Property

    Private _MessageTimeOut_Seconds As Integer

    Public Property MessageTimeOut_Seconds() As Integer
        Get
            Return _MessageTimeOut_Seconds
        End Get
        Set
            _MessageTimeOut_Seconds = Value
        End Set
    End Property
#End Region

#Region "GTIN Settings"

    ''' <summary>
    ''' The four GTIN values are set only in the constructor and not in SetDefaults, so reapplying
    ''' the defaults preserves them.
    ''' </summary>
    Private _GTINCompanyPrefix As ULong

    Public Property GTINCompanyPrefix() As ULong
        Get
            Return _GTINCompanyPrefix
        End Get
        Set
            _GTINCompanyPrefix = Value
        End Set
    End Property

    ''' <summary>
    ''' GRINPartition and GTINFilter are Bytes, so only values from 0 to 255 fit. Assigning a larger
    ''' Integer raises an overflow during conversion, because VB checks integer conversions by
    ''' default.
    ''' </summary>
    Private _GRINPartition As Byte

    Public Property GRINPartition() As Byte
        Get
            Return _GRINPartition
        End Get
        Set
            _GRINPartition = Value
        End Set
    End Property

    Private _GTINFilter As Byte

    Public Property GTINFilter() As Byte
        Get
            Return _GTINFilter
        End Get
        Set
            _GTINFilter = Value
        End Set
    End Property

    ''' <summary>
    ''' Unsigned, so it cannot hold a negative value. GTINValue below is a signed Long, so moving a
    ''' number between the two needs an explicit conversion.
    ''' </summary>
    Private _GTINReferecnce As ULong

    Public Property GTINReferecnce() As ULong
        Get
            Return _GTINReferecnce
        End Get
        Set
            _GTINReferecnce = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Plant and line are each kept twice, as display text and as a number, and SetDefaults sets
    ''' both halves of each pair together. The default pair here is the text "Oklahoma City" with
    ''' the number 1.
    ''' </summary>
    Private _PlantCode As String

    Public Property PlantCode() As String
        Get
            Return _PlantCode
        End Get
        Set
            _PlantCode = Value
        End Set
    End Property

    Private _PlantValue As Integer

    Public Property PlantValue() As Integer
        Get
            Return _PlantValue
        End Get
        Set
            _PlantValue = Value
        End Set
    End Property

    Private _LineCode As String


    Public Property LineCode() As String
        Get
            Return _LineCode
        End Get
        Set
            _LineCode = Value
        End Set
    End Property

    Private _LineValue As Integer

    Public Property LineValue() As Integer
        Get
            Return _LineValue
        End Get
        Set
            _LineValue = Value
        End Set
    End Property

    ''' <summary>
    ''' ProductFamily, ProductFamilyValue and ProductDesc get no value in SetDefaults, so they are
    ''' Nothing on a new instance and readers must allow for that. Unlike PlantValue and LineValue,
    ''' ProductFamilyValue is a string.
    ''' </summary>
    Private _ProductFamily As String

    Public Property ProductFamily() As String
        Get
            Return _ProductFamily
        End Get
        Set
            _ProductFamily = Value
        End Set
    End Property

    Private _ProductFamilyValue As String

    Public Property ProductFamilyValue() As String
        Get
            Return _ProductFamilyValue
        End Get
        Set
            _ProductFamilyValue = Value
        End Set
    End Property

    Private _SKUCode As String

    Public Property SKUCode() As String
        Get
            Return _SKUCode
        End Get
        Set
            _SKUCode = Value
        End Set
    End Property

    Private _ProductDesc As String

    Public Property ProductDesc() As String
        Get
            Return _ProductDesc
        End Get
        Set
            _ProductDesc = Value
        End Set
    End Property

    ''' <summary>
    ''' A signed Long that starts at 0 from GTINValueDefault. It is independent of the GTIN encoding
    ''' values above and is reset by SetDefaults, while those are not.
    ''' </summary>
    Private _GTINValue As Long

    Public Property GTINValue() As Long
        Get
            Return _GTINValue
        End Get
        Set
            _GTINValue = Value
        End Set
    End Property

    ''' <summary>
    ''' TampDelay is a Decimal with no default in SetDefaults, so it starts at zero.
    ''' </summary>
    Private _TampDelay As Decimal

    Public Property TampDelay() As Decimal
        Get
            Return _TampDelay
        End Get
        Set
            _TampDelay = Value
        End Set
    End Property

    ''' <summary>
    ''' TagOnBundle and the two counters that follow are left out of SetDefaults. They start at zero
    ''' and keep their values when the defaults are reapplied.
    ''' </summary>
    Private _TagOnBundle As Integer

    Public Property TagOnBundle() As Integer
        Get
            Return _TagOnBundle
        End Get
        Set
            _TagOnBundle = Value
        End Set
    End Property

    Private _PalletsProducedCnt As Integer

    Public Property PalletsProducedCnt() As Integer
        Get
            Return _PalletsProducedCnt
        End Get
        Set
            _PalletsProducedCnt = Value
        End Set
    End Property

    Private _TagsOnBundleCnt As Integer

    Public Property TagsOnBundleCnt() As Integer
        Get
            Return _TagsOnBundleCnt
        End Get
        Set
            _TagsOnBundleCnt = Value
        End Set
    End Property

    Private _CurrentDate As Date

    Public Property CurrentDate() As Date
        Get
            Return _CurrentDate
        End Get
        Set
            _CurrentDate = Value
        End Set
    End Property

    Private _Impinj_Reader_Address As String

    Public Property Impinj_Reader_Address() As String
        Get
            Return _Impinj_Reader_Address
        End Get
        Set
            _Impinj_Reader_Address = Value
        End Set
    End Property

    ''' <summary>
    ''' The reader mode, search mode and session are stored as strings rather than enums, so this
    ''' class accepts any text, including a misspelling, and keeps it as given.
    ''' </summary>
    Private _RFID_ReaderMode As String

    Public Property RFID_ReaderMode() As String
        Get
            Return _RFID_ReaderMode
        End Get
        Set
            _RFID_ReaderMode = Value
        End Set
    End Property

    Private _RFID_SearchMode As String

    Public Property RFID_SearchMode() As String
        Get
            Return _RFID_SearchMode
        End Get
        Set
            _RFID_SearchMode = Value
        End Set
    End Property

    Private _RFID_Session As String

    Public Property RFID_Session() As String
        Get
            Return _RFID_Session
        End Get
        Set
            _RFID_Session = Value
        End Set
    End Property

    Private _Time_Reset_Count As String


    Public Property Time_Reset_Count() As String
        Get
            Return _Time_Reset_Count
        End Get
        Set
            _Time_Reset_Count = Value
        End Set
    End Property

    Private _Tags_Read_Count As Integer

    Public Property Tags_Read_Count() As Integer
        Get
            Return _Tags_Read_Count
        End Get
        Set
            _Tags_Read_Count = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 30 through RescanResetDefault. Unlike the settings with _Sec or _sec in their
    ''' names, its name does not state a unit.
    ''' </summary>
    Private _RescanResetTmr As Integer

    Public Property RescanResetTmr() As Integer
        Get
            Return _RescanResetTmr
        End Get
        Set
            _RescanResetTmr = Value
        End Set
    End Property

    Private _Previous_Time_Interval As Date

    Public Property Previous_Time_Interval() As Date
        Get
            Return _Previous_Time_Interval
        End Get
        Set
            _Previous_Time_Interval = Value
        End Set
    End Property

    Private _Msg_Warning_Interval As Integer

    Public Property Msg_Warning_Interval() As Integer
        Get
            Return _Msg_Warning_Interval
        End Get
        Set
            _Msg_Warning_Interval = Value
        End Set
    End Property

    Private _Max_Tags_On_Screen As Integer

    Public Property Max_Tags_On_Screen() As Integer
        Get
            Return _Max_Tags_On_Screen
        End Get
        Set
            _Max_Tags_On_Screen = Value
        End Set
    End Property

    Private _View_Font_Size As String


    ''' <summary>
    ''' Holds a size name such as "Medium" as text rather than a point size.
    ''' </summary>
    Public Property View_Font_Size() As String
        Get
            Return _View_Font_Size
        End Get
        Set
            _View_Font_Size = Value
        End Set
    End Property

    Private _RFID_ROSpecTriggerDuration As Integer

    Public Property RFID_ROSpecTriggerDuration() As Integer
        Get
            Return _RFID_ROSpecTriggerDuration
        End Get
        Set
            _RFID_ROSpecTriggerDuration = Value
        End Set
    End Property

    ''' <summary>
    ''' The per-antenna settings repeat one pattern four times: power, sensitivity, an enabled flag
    ''' and a user id, numbered 1 to 4 in the name. Adding an antenna means adding all four
    ''' properties and extending SetDefaults.
    ''' </summary>
    Private _Ant1TxPower_dBm As Double

    Public Property Ant1TxPower_dBm() As Double
        Get
            Return _Ant1TxPower_dBm
        End Get
        Set
            _Ant1TxPower_dBm = Value
        End Set
    End Property

    ''' <summary>
    ''' The default sensitivity is negative, and the Integer type keeps that sign. Code that scales
    ''' or clamps this value must allow for negative numbers.
    ''' </summary>
    Private _Ant1RxSens_dBm As Integer

    Public Property Ant1RxSens_dBm() As Integer
        Get
            Return _Ant1RxSens_dBm
        End Get
        Set
            _Ant1RxSens_dBm = Value
        End Set
    End Property

    Private _Ant1Enabled As Boolean

    Public Property Ant1Enabled() As Boolean
        Get
            Return _Ant1Enabled
        End Get
        Set
            _Ant1Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' User ids are strings, so the leading zeros in the default "000" are kept. A numeric type
    ''' would reduce the default to 0.
    ''' </summary>
    Private _Ant1UserId As String

    Public Property Ant1UserId() As String
        Get
            Return _Ant1UserId
        End Get
        Set
            _Ant1UserId = Value
        End Set
    End Property

    Private _Ant2TxPower_dBm As Double
    Public Property Ant2TxPower_dBm() As Double
        Get
            Return _Ant2TxPower_dBm
        End Get
        Set
            _Ant2TxPower_dBm = Value
        End Set
    End Property

    Private _Ant2RxSens_dBm As Integer

    Public Property Ant2RxSens_dBm() As Integer
        Get
            Return _Ant2RxSens_dBm
        End Get
        Set
            _Ant2RxSens_dBm = Value
        End Set
    End Property

    Private _Ant2Enabled As Boolean

    Public Property Ant2Enabled() As Boolean
        Get
            Return _Ant2Enabled
        End Get
        Set
            _Ant2Enabled = Value
        End Set
    End Property

    Private _Ant2UserId As String
    Public Property Ant2UserId() As String
        Get
            Return _Ant2UserId
        End Get
        Set
            _Ant2UserId = Value
        End Set
    End Property

    Private _Ant3TxPower_dBm As Double
    Public Property Ant3TxPower_dBm() As Double
        Get
            Return _Ant3TxPower_dBm
        End Get
        Set
            _Ant3TxPower_dBm = Value
        End Set
    End Property

    Private _Ant3RxSens_dBm As Integer
    Public Property Ant3RxSens_dBm() As Integer
        Get
            Return _Ant3RxSens_dBm
        End Get
        Set
            _Ant3RxSens_dBm = Value
        End Set
    End Property

    Private _Ant3Enabled As Boolean
    Public Property Ant3Enabled() As Boolean
        Get
            Return _Ant3Enabled
        End Get
        Set
            _Ant3Enabled = Value
        End Set
    End Property

    Private _Ant3UserId As String
    Public Property Ant3UserId() As String
        Get
            Return _Ant3UserId
        End Get
        Set
            _Ant3UserId = Value
        End Set
    End Property

    Private _Ant4TxPower_dBm As Double
    Public Property Ant4TxPower_dBm() As Double
        Get
            Return _Ant4TxPower_dBm
        End Get
        Set
            _Ant4TxPower_dBm = Value
        End Set
    End Property

    Private _Ant4RxSens_dBm As Integer

    Public Property Ant4RxSens_dBm() As Integer
        Get
            Return _Ant4RxSens_dBm
        End Get
        Set
            _Ant4RxSens_dBm = Value
        End Set
    End Property

    Private _Ant4Enabled As Boolean
    Public Property Ant4Enabled() As Boolean
        Get
            Return _Ant4Enabled
        End Get
        Set
            _Ant4Enabled = Value
        End Set
    End Property

    Private _Ant4UserId As String

    Public Property Ant4UserId() As String
        Get
            Return _Ant4UserId
        End Get
        Set
            _Ant4UserId = Value
        End Set
    End Property

    ''' <summary>
    ''' This setting and DuplicateTagRead share the same default but are separate properties, so
    ''' each can be changed without affecting the other.
    ''' </summary>
    Private _TagRemoveFromList As Integer

    Public Property TagRemoveFromList() As Integer
        Get
            Return _TagRemoveFromList
        End Get
        Set
            _TagRemoveFromList = Value
        End Set
    End Property

    Private _DuplicateTagRead As Integer


    Public Property DuplicateTagRead() As Integer
        Get
            Return _DuplicateTagRead
        End Get
        Set
            _DuplicateTagRead = Value
        End Set
    End Property

    Private _RFID_ScanTime_Sec As Integer

    Public Property RFID_ScanTime_Sec() As Integer
        Get
            Return _RFID_ScanTime_Sec
        End Get
        Set
            _RFID_ScanTime_Sec = Value
        End Set
    End Property

    ''' <summary>
    ''' An Integer count of seconds that defaults to 60 through WriteTimeOut_sec_Default and is
    ''' reset whenever SetDefaults runs.
    ''' </summary>
    Private _WriteTimeOut_sec As Integer

    Public Property WriteTimeOut_sec() As Integer
        Get
            Return _WriteTimeOut_sec
        End Get
        Set
            _WriteTimeOut_sec = Value
        End Set
    End Property

    Private _MsgToggle As Boolean

    Public Property MsgToggle() As Boolean
        Get
            Return _MsgToggle
        End Get
        Set
            _MsgToggle = Value
        End Set
    End Property

    Private _OverrideProduct As Boolean

    ''' <summary>
    ''' Starts False from OverrideProduct_Default, so it is off unless the file or a caller turns it
    ''' on. SetDefaults turns it off again.
    ''' </summary>
    Public Property OverrideProduct() As Boolean
        Get
            Return _OverrideProduct
        End Get
        Set
            _OverrideProduct = Value
        End Set
    End Property

End Class
