' Describes one file or folder by its full path and holds a table of permissions for it. Path
' parts are derived from FullPath on each read. The permissions table is a two-dimensional string
' array. Its first index picks a row through I_USER, I_PERM or I_FOLD, and its second index picks
' an entry. The lookups scan the entries from the start and return on the first case-sensitive
' match, or a blank or False when nothing matches.
Option Strict On
Option Explicit On 

Imports Microsoft.VisualBasic
Imports System.IO

Public Class clsEntry
    Public FullPath As String
    Private ArrGrUsPerm(,) As String
    ''' <summary>
    ''' ThisFolder and ThisFile are plain flags that callers set; nothing in this class reads them.
    ''' </summary>
    Public ThisFolder As Boolean
    Public ThisFile As Boolean

    Public ReadOnly Property FullDirName() As String
        Get
            Return Path.GetDirectoryName(FullPath)
        End Get
    End Property
    Public ReadOnly Property FolderName() As String
        Get
            ' Takes the text after the last backslash, so "C:\a\b" gives "b". With no backslash,
            ' LastIndexOf gives -1, the start index becomes 0 and the whole path is returned.
            Return FullPath.Substring(FullPath.LastIndexOf("\") + 1)
        End Get
    End Property
    Public ReadOnly Property FileName() As String
        Get
            Return Path.GetFileName(FullPath)
        End Get
    End Property
    Public ReadOnly Property FileExtension() As String
        Get
            Dim sReturn As String
            sReturn = Path.GetExtension(FullPath)
            ' Drops the leading dot, so "x.txt" gives "txt". An empty extension stays "".
            If sReturn.Length > 0 Then sReturn = sReturn.Substring(1)
            Return sReturn
        End Get
    End Property
    Public ReadOnly Property FileNameWithoutExtension() As String
        Get
            Return Path.GetFileNameWithoutExtension(FullPath)
        End Get
    End Property

    ''' <summary>
    ''' The array is stored as given, so later changes to it by the caller show up here. It must be
    ''' assigned before any lookup below.
    ''' </summary>
    Public Property GroupOrUserPerm() As String(,)
        Set(ByVal Value As String(,))
            ArrGrUsPerm = Value
        End Set
        Get
            Return ArrGrUsPerm
        End Get
    End Property
    Default Public ReadOnly Property PermByUser(ByVal sUser As String) As String
        Get
            ' The Length check skips an empty table, leaving the "" result.
            If ArrGrUsPerm.Length > 0 Then
                For i As Int32 = 0 To ArrGrUsPerm.GetUpperBound(1)
                    If ArrGrUsPerm(I_USER, i).Equals(sUser) = True Then
                        Return ArrGrUsPerm(I_PERM, i)
                    End If
                Next
            End If
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Matches on the I_PERM row and returns the I_FOLD row of the same entry. The first matching
    ''' entry wins.
    ''' </summary>
    Public ReadOnly Property UserByPerm(ByVal sPerm As String) As String
        Get
            If ArrGrUsPerm.Length > 0 Then
                For i As Int32 = 0 To ArrGrUsPerm.GetUpperBound(1)
                    If ArrGrUsPerm(I_PERM, i).Equals(sPerm) = True Then
                        Return ArrGrUsPerm(I_FOLD, i)
                    End If
                Next
            End If
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Uses the same scan as PermByUser but only reports whether a match was found.
    ''' </summary>
    Public ReadOnly Property UserIsExist(ByVal sUser As String) As Boolean
        Get
            If ArrGrUsPerm.Length > 0 Then
                For i As Int32 = 0 To ArrGrUsPerm.GetUpperBound(1)
                    If ArrGrUsPerm(I_USER, i).Equals(sUser) = True Then
                        Return True
                    End If
                Next
            End If
            Return False
        End Get
    End Property
End Class
