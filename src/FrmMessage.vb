''' <summary>
''' The warning that the finish changed from the previous scan at the same kind of station. It
''' closes itself after Msg_Warning_Interval seconds.
''' </summary>
Public Class FrmMessage

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        tmrClose.Interval = App.Configuration.Msg_Warning_Interval * 1000
        tmrClose.Enabled = True
    End Sub

    Private Sub tmrClose_Tick(sender As Object, e As EventArgs) Handles tmrClose.Tick
        tmrClose.Enabled = False
        Close()
    End Sub

End Class
