' Stand-in for the Windows utility Cacls.exe on this machine, for the calls MiviRio's modPerm makes:
'   Cacls.exe <path> [/T] /C                                lists access rights
'   Cacls.exe <path> [/T] /E /C /P <account>:<letter>       replaces (or adds) an account's right
'   Cacls.exe <path> [/T] /E /C /R <account>                removes an account
' The lists live in a text store (CACLS_STORE, else ~/.cacls_store), one line a path. A path never
' edited gets a list derived from the real file: its owner DOMAIN\<owner>, its group DOMAIN\<group>,
' then Everyone, each letter from that party's mode bits:
'   read and write: C (F for the owner when execute is set too); read, with or without execute: R;
'   write without read: W; neither: N.
' Output is written in code page 866 with CR LF line ends, as the Windows utility writes it.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports Mono.Unix

Module Cacls
    Private Const EVERYONE As String = "Everyone"
    Private ReadOnly Domain As String = Environment.UserDomainName
    Private ReadOnly StorePath As String = If(Environment.GetEnvironmentVariable("CACLS_STORE"),
        Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".cacls_store"))
    Private ReadOnly Store As New Dictionary(Of String, List(Of String))(StringComparer.Ordinal)

    Function Main(ByVal args() As String) As Integer
        Dim sbOut As New StringBuilder
        Dim iCode As Integer = Run(args, sbOut)
        Dim bytes() As Byte = Encoding.GetEncoding(866).GetBytes(sbOut.ToString)
        Using oOut As Stream = Console.OpenStandardOutput()
            oOut.Write(bytes, 0, bytes.Length)
        End Using
        Return iCode
    End Function

    Private Function Run(ByVal args() As String, ByVal sbOut As StringBuilder) As Integer
        If args.Length = 0 Then
            sbOut.Append("Displays or modifies access control lists (ACLs) of files" & vbCrLf & vbCrLf &
                "CACLS filename [/T] [/E] [/C] [/G user:perm] [/R user [...]] [/P user:perm [...]] [/D user [...]]" & vbCrLf)
            Return 0
        End If
        Dim sPath As String = args(0)
        If Not File.Exists(sPath) AndAlso Not Directory.Exists(sPath) Then
            sbOut.Append("The system cannot find the file specified." & vbCrLf)
            Return 2
        End If
        Dim bTree As Boolean = False
        Dim sGrant As String = Nothing
        Dim sRevoke As String = Nothing
        For i As Integer = 1 To args.Length - 1
            Select Case args(i).ToUpperInvariant
                Case "/T" : bTree = True
                Case "/P" : If i < args.Length - 1 Then sGrant = args(i + 1)
                Case "/R" : If i < args.Length - 1 Then sRevoke = args(i + 1)
            End Select
        Next

        LoadStore()
        Dim lstPaths As New List(Of String)
        AddPaths(sPath, bTree, lstPaths)
        If sGrant Is Nothing AndAlso sRevoke Is Nothing Then
            For Each sItem As String In lstPaths
                AppendListing(sItem, sbOut)
            Next
            Return 0
        End If

        For Each sItem As String In lstPaths
            Dim lstEntries As List(Of String) = EntriesOf(sItem)
            If sGrant IsNot Nothing Then
                Dim iColon As Integer = sGrant.LastIndexOf(":"c)
                Dim sAccount As String = sGrant.Substring(0, iColon)
                Dim iAt As Integer = IndexOfAccount(lstEntries, sAccount)
                Dim sEntry As String = StoredName(sAccount, lstEntries, iAt) & ":" & sGrant.Substring(iColon + 1).ToUpperInvariant
                If iAt < 0 Then lstEntries.Add(sEntry) Else lstEntries(iAt) = sEntry
            Else
                Dim iAt As Integer = IndexOfAccount(lstEntries, sRevoke)
                If iAt >= 0 Then lstEntries.RemoveAt(iAt)
            End If
            Store(sItem) = lstEntries
            sbOut.Append(If(Directory.Exists(sItem), "processed dir: ", "processed file: ")).Append(sItem).Append(vbCrLf)
        Next
        SaveStore()
        Return 0
    End Function

    ' The path, then with /T each file of a folder and each subfolder in turn, in ordinal order.
    Private Sub AddPaths(ByVal sPath As String, ByVal bTree As Boolean, ByVal lstPaths As List(Of String))
        lstPaths.Add(sPath)
        If Not bTree OrElse Not Directory.Exists(sPath) Then Return
        Dim sFiles() As String = Directory.GetFiles(sPath)
        Dim sDirs() As String = Directory.GetDirectories(sPath)
        Array.Sort(sFiles, StringComparer.Ordinal)
        Array.Sort(sDirs, StringComparer.Ordinal)
        lstPaths.AddRange(sFiles)
        For Each sDir As String In sDirs
            AddPaths(sDir, True, lstPaths)
        Next
    End Sub

    Private Sub AppendListing(ByVal sPath As String, ByVal sbOut As StringBuilder)
        Dim sFlags As String = If(Directory.Exists(sPath), "(OI)(CI)", "")
        Dim sIndent As New String(" "c, sPath.Length + 1)
        Dim lstEntries As List(Of String) = EntriesOf(sPath)
        If lstEntries.Count = 0 Then sbOut.Append(sPath).Append(vbCrLf)
        For i As Integer = 0 To lstEntries.Count - 1
            Dim iColon As Integer = lstEntries(i).LastIndexOf(":"c)
            sbOut.Append(If(i = 0, sPath & " ", sIndent))
            sbOut.Append(lstEntries(i).Substring(0, iColon + 1)).Append(sFlags).Append(lstEntries(i).Substring(iColon + 1)).Append(vbCrLf)
        Next
        sbOut.Append(vbCrLf)
    End Sub

    Private Function EntriesOf(ByVal sPath As String) As List(Of String)
        Dim lstEntries As List(Of String) = Nothing
        If Store.TryGetValue(sPath, lstEntries) Then Return New List(Of String)(lstEntries)
        Dim oInfo As New UnixFileInfo(sPath)
        Dim ePerm As FileAccessPermissions = oInfo.FileAccessPermissions
        lstEntries = New List(Of String)
        lstEntries.Add(Domain & "\" & OwnerName(oInfo, True) & ":" &
            Letter(ePerm, FileAccessPermissions.UserRead, FileAccessPermissions.UserWrite, FileAccessPermissions.UserExecute, True))
        lstEntries.Add(Domain & "\" & OwnerName(oInfo, False) & ":" &
            Letter(ePerm, FileAccessPermissions.GroupRead, FileAccessPermissions.GroupWrite, FileAccessPermissions.GroupExecute, False))
        lstEntries.Add(EVERYONE & ":" &
            Letter(ePerm, FileAccessPermissions.OtherRead, FileAccessPermissions.OtherWrite, FileAccessPermissions.OtherExecute, False))
        Return lstEntries
    End Function

    Private Function OwnerName(ByVal oInfo As UnixFileInfo, ByVal bUser As Boolean) As String
        Try
            Return If(bUser, oInfo.OwnerUser.UserName, oInfo.OwnerGroup.GroupName)
        Catch ex As Exception
            ' An id with no name in the system's lists is shown as the number.
            Return If(bUser, oInfo.OwnerUserId, oInfo.OwnerGroupId).ToString
        End Try
    End Function

    Private Function Letter(ByVal ePerm As FileAccessPermissions, ByVal eRead As FileAccessPermissions,
                            ByVal eWrite As FileAccessPermissions, ByVal eExecute As FileAccessPermissions,
                            ByVal bOwner As Boolean) As String
        Dim bRead As Boolean = (ePerm And eRead) <> 0
        Dim bWrite As Boolean = (ePerm And eWrite) <> 0
        If bRead AndAlso bWrite Then Return If(bOwner AndAlso (ePerm And eExecute) <> 0, "F", "C")
        If bRead Then Return "R"
        If bWrite Then Return "W"
        Return "N"
    End Function

    ' An account matches an entry by its name without the domain, without regard to case.
    Private Function IndexOfAccount(ByVal lstEntries As List(Of String), ByVal sAccount As String) As Integer
        Dim sName As String = sAccount.Substring(sAccount.LastIndexOf("\"c) + 1)
        For i As Integer = 0 To lstEntries.Count - 1
            Dim sEntry As String = lstEntries(i).Substring(0, lstEntries(i).LastIndexOf(":"c))
            If String.Equals(sEntry.Substring(sEntry.LastIndexOf("\"c) + 1), sName, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ' A known account keeps its stored name; a new one without a domain gets this machine's, as
    ' Windows resolves a local account. Everyone stays bare.
    Private Function StoredName(ByVal sAccount As String, ByVal lstEntries As List(Of String), ByVal iAt As Integer) As String
        If iAt >= 0 Then Return lstEntries(iAt).Substring(0, lstEntries(iAt).LastIndexOf(":"c))
        If sAccount.Contains("\") OrElse String.Equals(sAccount, EVERYONE, StringComparison.OrdinalIgnoreCase) Then Return sAccount
        Return Domain & "\" & sAccount
    End Function

    Private Sub LoadStore()
        If Not File.Exists(StorePath) Then Return
        For Each sLine As String In File.ReadAllLines(StorePath, Encoding.UTF8)
            Dim sParts() As String = sLine.Split(ControlChars.Tab)
            If sParts(0).Length = 0 Then Continue For
            Dim lstEntries As New List(Of String)(sParts)
            lstEntries.RemoveAt(0)
            lstEntries.RemoveAll(AddressOf String.IsNullOrEmpty)
            Store(sParts(0)) = lstEntries
        Next
    End Sub

    Private Sub SaveStore()
        Dim lstLines As New List(Of String)
        For Each oPair As KeyValuePair(Of String, List(Of String)) In Store
            lstLines.Add(oPair.Key & ControlChars.Tab & String.Join(ControlChars.Tab, oPair.Value))
        Next
        File.WriteAllLines(StorePath, lstLines, New UTF8Encoding(False))
    End Sub
End Module
