Option Strict Off
Option Explicit On
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The keys of the licence check. BuildKey (also called eae) makes this machine's key from a seed:
''' the seed and the machine name hashed together, 20 upper-case hex digits, so a licence made for
''' one machine does not fit another. HashKey (also called ead) is the 20-digit hash of a key,
''' which the secondary licence file holds in place of the key itself.
''' </summary>
Friend NotInheritable Class CryptoHelper

    Private Sub New()
    End Sub

    Public Shared Function BuildKey(ByVal seed As String) As String
        Return HashText(seed & "|" & Environment.MachineName.ToUpperInvariant())
    End Function

    Public Shared Function eae(ByVal seed As String) As String
        Return BuildKey(seed)
    End Function

    Public Shared Function HashKey(ByVal key As String) As String
        Return HashText(key)
    End Function

    Public Shared Function ead(ByVal key As String) As String
        Return HashKey(key)
    End Function

    Private Shared Function HashText(ByVal text As String) As String
        Dim digest As Byte()
        Using sha As SHA256 = SHA256.Create()
            digest = sha.ComputeHash(Encoding.UTF8.GetBytes(If(text, String.Empty)))
        End Using
        Return BitConverter.ToString(digest).Replace("-", String.Empty).Substring(0, 20)
    End Function

End Class
