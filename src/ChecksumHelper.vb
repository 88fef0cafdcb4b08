Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' The keyed helpers of the licence and data files.
''' ComputeChecksum turns a value into the keyed text stored in a settings file, and DecryptValue
''' (also called im) gives the value back from that text with the same key. The text is the value
''' encrypted with AES, the key and IV taken from hashes of the key string, in Base64.
''' ExtractFile (also called VerifyChecksum) unpacks the program's password-protected data archives
''' into the folder that holds the archive; the archive reading is handed on to SharpZipLib.
''' </summary>
Friend NotInheritable Class ChecksumHelper

    Private Sub New()
    End Sub

    Public Shared Function ComputeChecksum(ByVal text As String, ByVal key As String) As String
        Using aes As Aes = CreateAes(key)
            Using encryptor As ICryptoTransform = aes.CreateEncryptor()
                Dim plain As Byte() = Encoding.UTF8.GetBytes(If(text, String.Empty))
                Return Convert.ToBase64String(encryptor.TransformFinalBlock(plain, 0, plain.Length))
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The value stored in text under key. Text that was not made with this key (or is not keyed
    ''' text at all) holds no value and gives String.Empty.
    ''' </summary>
    Public Shared Function DecryptValue(ByVal text As String, ByVal key As String) As String
        Try
            Using aes As Aes = CreateAes(key)
                Using decryptor As ICryptoTransform = aes.CreateDecryptor()
                    Dim cipher As Byte() = Convert.FromBase64String(If(text, String.Empty))
                    Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(cipher, 0, cipher.Length))
                End Using
            End Using
        Catch ex As FormatException
            Return String.Empty
        Catch ex As CryptographicException
            Return String.Empty
        End Try
    End Function

    Public Shared Function im(ByVal text As String, ByVal key As String) As String
        Return DecryptValue(text, key)
    End Function

    ''' <summary>
    ''' Unpacks every entry of the archive into the archive's own folder, password being the
    ''' archive's password.
    ''' </summary>
    Public Shared Sub ExtractFile(ByVal password As String, ByVal archivePath As String)
        ExtractEntries(password, archivePath, Nothing)
    End Sub

    ''' <summary>
    ''' Unpacks only the entry named entryName of the archive into the archive's own folder.
    ''' </summary>
    Public Shared Sub ExtractFile(ByVal password As String, ByVal archivePath As String, ByVal entryName As String)
        ExtractEntries(password, archivePath, entryName)
    End Sub

    Public Shared Sub VerifyChecksum(ByVal password As String, ByVal archivePath As String)
        ExtractEntries(password, archivePath, Nothing)
    End Sub

    Private Shared Sub ExtractEntries(ByVal password As String, ByVal archivePath As String, ByVal entryName As String)
        Dim targetFolder As String = Path.GetDirectoryName(Path.GetFullPath(archivePath))
        Using archive As New ZipFile(File.OpenRead(archivePath))
            archive.Password = password
            For Each entry As ZipEntry In archive
                If Not entry.IsFile Then Continue For
                If entryName IsNot Nothing AndAlso
                   Not String.Equals(entry.Name, entryName, StringComparison.OrdinalIgnoreCase) AndAlso
                   Not String.Equals(Path.GetFileName(entry.Name), entryName, StringComparison.OrdinalIgnoreCase) Then
                    Continue For
                End If
                Dim targetPath As String = Path.Combine(targetFolder, entry.Name.Replace("/"c, Path.DirectorySeparatorChar))
                Directory.CreateDirectory(Path.GetDirectoryName(targetPath))
                Using input As Stream = archive.GetInputStream(entry), output As FileStream = File.Create(targetPath)
                    input.CopyTo(output)
                End Using
            Next
        End Using
    End Sub

    Private Shared Function CreateAes(ByVal key As String) As Aes
        Dim keyBytes As Byte() = Encoding.UTF8.GetBytes(If(key, String.Empty))
        Dim aes As Aes = Aes.Create()
        Using sha As SHA256 = SHA256.Create()
            aes.Key = sha.ComputeHash(keyBytes)
        End Using
        Using md5Hash As MD5 = MD5.Create()
            aes.IV = md5Hash.ComputeHash(keyBytes)
        End Using
        Return aes
    End Function

End Class
