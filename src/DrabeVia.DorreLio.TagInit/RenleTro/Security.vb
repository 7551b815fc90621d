Imports System.Security.Cryptography
Imports System.Text

Namespace Global.RenleTro.Utility

    Public NotInheritable Class Security

        Private Sub New()
        End Sub

        ''' <summary>The HMAC-SHA256 of the UTF-8 text under the UTF-8 key, as Base64.</summary>
        Public Shared Function EncryptStringHMACSHA256AsBase64(text As String, key As String) As String
            Using hmac As New HMACSHA256(Encoding.UTF8.GetBytes(key))
                Return Convert.ToBase64String(hmac.ComputeHash(Encoding.UTF8.GetBytes(If(text, ""))))
            End Using
        End Function

    End Class

End Namespace
