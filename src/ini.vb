' Reads and writes INI values through the ANSI Win32 profile functions and chooses the folder that
' holds the settings file. GetIniSettingInit should run before gIniFilePath is used. It keeps the
' ApplicationData folder only when the INI file already exists there, and otherwise switches to
' the executable's folder. GetIni and PutIni take the full file path from the caller.
Imports System
Imports System.Runtime.InteropServices

Module ini

    ''' <summary>
    ''' Default folder, replaced by GetIniSettingInit.
    ''' </summary>
    Public gIniFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\"
    Public gIniFileName As String = Application.ProductName & ".ini"
    Public gIniAccountFileName As String = "Acctext.ini"

    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" _
    Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, _
    ByVal lpKeyName As String, ByVal lpString As String, _
    ByVal lpFileName As String) As Integer

    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" _
    Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, _
    ByVal lpKeyName As String, ByVal lpDefault As String, _
    ByVal lpReturnedString As String, ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer

    Public Sub GetIniSettingInit()
        If System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & gIniFileName) Then
            gIniFilePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\"
        Else
            gIniFilePath = GetAppPath() & "\"
        End If
    End Sub

    Function GetIni(ByVal ApName As String, ByVal KeyName As String, _
    ByVal Defaults As String, ByVal Filename As String) As String

        Dim buf As String
        buf = Space(255)
        GetPrivateProfileString(ApName, KeyName, Defaults, buf, Len(buf), Filename)
        ' The API fills the 255-character buffer and ends the value with a null, so only the text
        ' before the first Chr(0) is kept; for "abc" the null is at position 4 and Left returns 3
        ' characters.
        GetIni = Left(buf, InStr(buf, Chr(0)) - 1)

    End Function

    Sub PutIni(ByVal ApName As String, ByVal KeyName As String, _
      ByVal Param As String, ByVal Filename As String)

        WritePrivateProfileString(ApName, KeyName, Param, Filename)

    End Sub

End Module
