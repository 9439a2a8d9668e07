' Stand-ins for the maker's EPC and tag-structure libraries, which no registry serves: only the
' members that the Scanning Station calls.
'
' Layout of a 128-bit EPC (32 hex digits, most significant first) in this stand-in:
'   digits  1-2   tag type, one ASCII character (43 is "C")
'   digits  3-20  not read here
'   digits 21-32  sequence number, unsigned (48 bits)

Namespace RenleTro.RFID.EPCglobal.TDS

    ''' <summary>
    ''' An EPC as read from a tag.
    ''' </summary>
    Public Class EPCEncoding

        ''' <summary>
        ''' Decoders that tag-structure libraries register; FromHex tries them in turn.
        ''' </summary>
        Public Shared ReadOnly Decoders As New List(Of Func(Of String, EPCEncoding))

        Private ReadOnly HexString As String

        Public Sub New(hex As String)
            HexString = hex.ToUpperInvariant()
        End Sub

        Public Function GetHexStringFull() As String
            Return HexString
        End Function

        ''' <summary>
        ''' The EPC as the first registered decoder that knows it reads it, else as a plain EPC.
        ''' </summary>
        Public Shared Function FromHex(hex As String) As EPCEncoding
            SyncLock Decoders
                For Each decode In Decoders
                    Dim epc = decode(hex)
                    If epc IsNot Nothing Then Return epc
                Next
            End SyncLock
            Return New EPCEncoding(hex)
        End Function

    End Class

End Namespace

Namespace MELLELIO.CabineTrack.TagStructure

    ''' <summary>
    ''' A 128-bit EPC decoded into its sequence number and tag type (layout at the top of this file).
    ''' </summary>
    Public Class Tag128
        Inherits EPCEncoding

        Public ReadOnly Property SeqId As Long
        Public ReadOnly Property TagType As Char

        Private Sub New(hex As String)
            MyBase.New(hex)
            TagType = ChrW(Convert.ToInt32(hex.Substring(0, 2), 16))
            SeqId = Convert.ToInt64(hex.Substring(20), 16)
        End Sub

        ''' <summary>
        ''' The tag, or Nothing where the text is not a 128-bit EPC in hex.
        ''' </summary>
        Public Shared Function TryConvertTagHexToTag128(hex As String) As Tag128
            If hex Is Nothing OrElse hex.Length <> 32 OrElse Not hex.All(AddressOf Uri.IsHexDigit) Then Return Nothing
            Return New Tag128(hex)
        End Function

    End Class

    Public NotInheritable Class Tag128Factory

        Private Shared ReadOnly Decoder As Func(Of String, EPCEncoding) = AddressOf Tag128.TryConvertTagHexToTag128

        ''' <summary>
        ''' Lets EPCEncoding.FromHex give 128-bit EPCs as Tag128. Registering again changes nothing.
        ''' </summary>
        Public Shared Sub Register()
            SyncLock EPCEncoding.Decoders
                If Not EPCEncoding.Decoders.Contains(Decoder) Then EPCEncoding.Decoders.Add(Decoder)
            End SyncLock
        End Sub

    End Class

    ''' <summary>
    ''' Remembers when each EPC was last read, so that a tag is new the first time it is seen, and
    ''' again only once it has gone unseen for Remove_TimeOut milliseconds.
    ''' </summary>
    Public Class TagManager

        Public Enum TagStatus
            NewNoCommit
            Duplicate
        End Enum

        Public Property Remove_TimeOut As Integer

        Private ReadOnly LastSeen As New Dictionary(Of String, Date)

        ''' <summary>
        ''' maxTags, scanTimeMs and halfScanTimeMs are taken as the station passes them; this
        ''' stand-in does not use them.
        ''' </summary>
        Public Sub New(maxTags As Integer, removeTimeoutMs As Integer, scanTimeMs As Integer, halfScanTimeMs As Integer)
            Remove_TimeOut = removeTimeoutMs
        End Sub

        Public Function AddTag(epcHex As String, antennaName As String) As TagStatus
            Dim now = Date.Now
            Dim last As Date
            Dim seenLately = LastSeen.TryGetValue(epcHex, last) AndAlso (now - last).TotalMilliseconds < Remove_TimeOut
            LastSeen(epcHex) = now
            Return If(seenLately, TagStatus.Duplicate, TagStatus.NewNoCommit)
        End Function

    End Class

End Namespace
