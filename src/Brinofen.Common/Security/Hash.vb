Imports System.Security.Cryptography
Imports System.Text

Namespace Global.Brinofen.Common.Security

    Public Class Hash

        ''' <summary>
        ''' The SHA-1 hash of the UTF-8 bytes of the text, as lower-case hex.
        ''' </summary>
        Public Shared Function SHA1HashStringForUTF8String(ByVal text As String) As String
            Using sha As SHA1 = SHA1.Create()
                Dim result As New StringBuilder()
                For Each b As Byte In sha.ComputeHash(Encoding.UTF8.GetBytes(text))
                    result.Append(b.ToString("x2"))
                Next
                Return result.ToString()
            End Using
        End Function

    End Class

End Namespace
