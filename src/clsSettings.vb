' Keeps string settings in the "Settings" section, either in the INI file at gsFileINI through the
' kernel32 profile functions or in the current user's VB registry settings for gsAppName. gbIni
' picks the store on every call, so Main must set gsAppName, gsFileINI and gbIni before GetSett or
' SaveSett runs.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Public Class clsSettings

    Private Declare Function WritePrivateProfileString Lib "kernel32" _
        Alias "WritePrivateProfileStringA" _
        (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    Private Declare Function GetPrivateProfileString Lib "kernel32" _
        Alias "GetPrivateProfileStringA" _
        (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, _
            ByVal lpReturnedString As String, _
            ByVal nSize As Integer, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    Public Function GetSett(ByVal sKey As String, ByVal sDefault As String) As String
        If gbIni Then
            Return GetINI(sKey, sDefault)
        Else
            Return GetSetting(gsAppName, SETTS, sKey, sDefault)
        End If
    End Function

    Public Sub SaveSett(ByVal sKey As String, ByVal sValue As String)
        If gbIni Then
            SetINI(sKey, sValue)
        Else
            SaveSetting(gsAppName, SETTS, sKey, sValue)
        End If
    End Sub

    '   FolderBrowser / RecentFolder
    '   C:\My Documents
    Private Function GetINI(ByVal sKey As String, ByVal sDefault As String) As String
        Dim sBuffer As String = Space(255)
        Dim i As Integer
        ' The buffer holds 255 characters including the terminator, so at most 254 come back. i is
        ' the count copied, and a missing key yields sDefault; for example, "C:\My Documents"
        ' gives i = 15.
        i = GetPrivateProfileString(SETTS, sKey, sDefault, sBuffer, 255, gsFileINI)
        Return sBuffer.Substring(0, i)

    End Function

    ' FolderBrowser / RecentFolder
    Private Sub SetINI(ByVal sKey As String, ByVal sValue As String)
        Try
            ' Line breaks become NUL characters, and an ANSI string ends at its first NUL, so only
            ' the text before the first line break is written. Any exception is ignored.
            sValue = sValue.Replace(vbCr, vbNullChar)
            sValue = sValue.Replace(vbLf, vbNullChar)
            WritePrivateProfileString(SETTS, sKey, sValue, gsFileINI)
        Catch ex As Exception
        End Try
    End Sub

End Class
