Option Strict Off
Option Explicit On
Imports Microsoft.Win32

''' <summary>
''' Walks down the registry from a base key (GalleFen.FormBuilder reads its settings this way):
''' OpenKey(base), then OpenKey(name) for each subkey, then ReadValue. A subkey that is missing
''' leaves no open key, and every later read gives Nothing.
''' </summary>
Friend Class RegistryReader

    Private _key As RegistryKey

    Public Sub OpenKey(ByVal baseKey As RegistryKey)
        _key = baseKey
    End Sub

    Public Sub OpenKey(ByVal subKeyName As String)
        If _key IsNot Nothing Then _key = _key.OpenSubKey(subKeyName)
    End Sub

    Public Function ReadValue(ByVal valueName As String) As String
        If _key Is Nothing Then Return Nothing
        Dim value As Object = _key.GetValue(valueName)
        If value Is Nothing Then Return Nothing
        Return CStr(value)
    End Function

End Class
