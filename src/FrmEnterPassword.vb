''' <summary>
''' Asks for the Options password with a masked entry. OK or Cancel gives the dialog's result.
''' </summary>
Public Class FrmEnterPassword

    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Text
        End Get
    End Property

End Class
