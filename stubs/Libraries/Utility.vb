' Stand-ins for the maker's utility and Windows Forms libraries, which no registry serves: only the
' members that the Scanning Station calls.

Namespace RenleTro.Utility

    Public NotInheritable Class Security

        ''' <summary>
        ''' The SHA-256 of the text's UTF-8 bytes as lowercase hex, the same as sha256sum prints.
        ''' </summary>
        Public Shared Function EncryptStringSHA256(text As String) As String
            Using sha As SHA256 = SHA256.Create()
                Return String.Concat(sha.ComputeHash(Encoding.UTF8.GetBytes(text)).Select(Function(b) b.ToString("x2")))
            End Using
        End Function

    End Class

End Namespace

Namespace RenleTro.Windows.Forms

    ''' <summary>
    ''' The station's touch-screen message box; this stand-in hands on to MessageBox.
    ''' </summary>
    Public NotInheritable Class BigMessageBox

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon,
                                    defaultButton As MessageBoxDefaultButton, options As MessageBoxOptions) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton, options)
        End Function

    End Class

End Namespace
