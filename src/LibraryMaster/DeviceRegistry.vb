Option Explicit On

Imports Microsoft.Win32

''' <summary>
''' Reads the values the device's activation stores in the registry.
''' </summary>
Public Module DeviceRegistry

    Public Const HKEY_CURRENT_USER As Integer = &H80000001

    ''' <summary>
    ''' Returns the string value valueName under subKey of the given root, or "" when the key or
    ''' the value does not exist.
    ''' </summary>
    Public Function GetRegistryKey(ByVal hKey As Integer, ByVal strSubKey As String, ByVal strValueName As String) As String
        Dim regRoot As RegistryKey
        Dim regKey As RegistryKey
        Dim objValue As Object

        Select Case hKey
            Case HKEY_CURRENT_USER
                regRoot = Registry.CurrentUser
            Case Else
                Return ""
        End Select

        regKey = regRoot.OpenSubKey(strSubKey)
        If regKey Is Nothing Then
            Return ""
        End If
        Try
            objValue = regKey.GetValue(strValueName)
        Finally
            regKey.Close()
        End Try
        If objValue Is Nothing Then
            Return ""
        End If
        Return CStr(objValue)
    End Function

End Module
