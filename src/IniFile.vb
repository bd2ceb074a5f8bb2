''' <summary>
''' Reads one INI value through the Windows profile-string API, using the wide or ANSI entry point
''' per the Unicode flag, and falls back to the caller's default.
''' </summary>
Module IniFile
    Public Declare Unicode Function GetPrivateProfileStringW Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpSectionName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As UInteger
    Public Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpSectionName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As UInteger
    ''' <summary>
    ''' Overload taking the section as Integer.
    ''' </summary>
    Public Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpSectionName As Integer, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As UInteger

    Public Function ReadINIFile(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String, ByVal FileName As String, Optional ByVal Unicode As Boolean = False, Optional ByVal ForceOut As Boolean = False) As String
        Const ssize As Integer = 4096
        ' The API writes into this 4096-character buffer, and passing the same size as nSize keeps
        ' it in bounds.
        Dim Buffer As String = New String(Chr(32), ssize)
        Dim dResult As UInteger
        If Unicode Then
            dResult = GetPrivateProfileStringW(Section, Key, String.Empty, Buffer, ssize, FileName)
        Else
            dResult = GetPrivateProfileString(Section, Key, String.Empty, Buffer, ssize, FileName)
        End If
        ' The API returns the count of characters copied, so both a missing key and an empty value
        ' give zero and yield DefaultValue.
        If dResult > 0 Then
            Return Buffer.Substring(0, CInt(dResult))
        Else
            Return DefaultValue
        End If
    End Function

End Module
