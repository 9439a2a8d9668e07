''' <summary>
''' The Options screen: the station's settings in App.Configuration, edited in place. OK saves them;
''' any other close reads the saved ones back.
''' </summary>
Public Class FrmOptions

    ''' <summary>
    ''' readOnlyView shows the settings without letting them change. The reader control is not used
    ''' here.
    ''' </summary>
    Public Sub New(readOnlyView As Boolean, reader As RenleTro.RFID.EPCglobal.TDS.LLRPControl)
        InitializeComponent()
        pgSettings.SelectedObject = App.Configuration
        pgSettings.Enabled = Not readOnlyView
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        If DialogResult = DialogResult.OK Then
            App.Configuration.Write()
        Else
            App.Configuration.Read()
        End If
    End Sub

End Class
