' Reads NTFS access lists by running Cacls.exe on one or more paths, or by re-reading a saved
' listing, and parses the text into clsEntry folder and file arrays whose GroupOrUserPerm holds a
' table of name, domain and rights. GetPermissions starts the utility and hands each output to
' AccessRightFromTxt. That method splits the text into per-path blocks, decides whether each block
' is a folder or a file, and calls RdnWithPermissions to turn account lines into table columns,
' which also registers new names in gArrUsers. SetPermissions writes rights back with one
' Cacls.exe run per account and, outside add and copy modes, re-reads the path and merges the
' result into gArrFolds and the form's file list. CopyWithPermissions chains these steps: it reads
' the source tree, recreates folders and files under the target, then applies the rights it read.
' The remaining functions look up a surname, department or phone for an account in gsaRdnFam, a
' table loaded from settings.
Imports System.IO
Imports System.Text

Module modPerm

    Public Const WAIT_WHILE_READING = "Пожалуйста, подождите! Идет чтение данных..."
    Public Const WAIT_WHILE_WRITING = "Пожалуйста, подождите! Идет запись данных..."
    ''' <summary>
    ''' Compared whole against the utility's output in AccessRightFromTxt; an exact match means the
    ''' volume has no NTFS listing, and PRAVOS_FOR_NTFS is shown instead.
    ''' </summary>
    Private Const CACLS_FOR_NTFS = "The Cacls command can be run only on disk drives that use the NTFS file system."
    Private Const PRAVOS_FOR_NTFS = "Permissions can be read only on disk drives that use the NTFS file system."
    Public Const SYSTEM_E = "SYSTEM"
    Public Const SYSTEM_R = "система"
    Public Const BUILTIN_E = "BUILTIN"
    Public Const NT_AUTHORITY_E = "NT AUTHORITY"
    Public Const CREATOR_OWNER_E = "CREATOR OWNER"
    Public Const CREATOR_OWNER_R = "СОЗДАТЕЛЬ-ВЛАДЕЛЕЦ"
    Public Const S_CREATOR_OWNER_E = "CREATOR OWNER"
    Public Const S_CREATOR_OWNER_R = "СОЗДАТЕЛЬ-ВЛАДЕЛЕЦ"

    ''' <summary>
    ''' Each starts with a space and ends with a backslash, so ExactlyPath can find where an account
    ''' begins after the path on a block's first line; e.g. "\x BUILTIN\Users:R" gives the path part
    ''' "\x".
    ''' </summary>
    Public Const S_BUILTIN_BS = " BUILTIN\"
    Public Const S_NT_AUTHORITY_BS = " NT AUTHORITY\"
    Public Const S_USR_BS = " USR\"
    Public Const S_RES_BS = " RES\"

    Private Const GENERIC_ALL = "GENERIC_ALL"
    Private Const GENERIC_READ = "GENERIC_READ"
    Private Const GENERIC_WRITE = "GENERIC_WRITE"
    Private Const FILE_ALL_ACCESS = "FILE_ALL_ACCESS"
    Private Const FILE_APPEND_DATA = "FILE_APPEND_DATA"
    Private Const FILE_EXECUTE = "FILE_EXECUTE"
    Private Const FILE_GENERIC_READ = "FILE_GENERIC_READ"
    Private Const FILE_GENERIC_WRITE = "FILE_GENERIC_WRITE"
    Private Const FILE_READ_DATA = "FILE_READ_DATA"
    Private Const FILE_WRITE_ATTRIBUTES = "FILE_WRITE_ATTRIBUTES"
    Private Const FILE_WRITE_DATA = "FILE_WRITE_DATA"
    Private Const FILE_WRITE_EA = "FILE_WRITE_EA"
    Private Const MAXIMUM_ALLOWED = "MAXIMUM_ALLOWED"
    Private Const READ_CONTROL = "READ_CONTROL"

    ''' <summary>
    ''' Matched as a plain substring with IndexOf, not as a wildcard; any block containing it is
    ''' skipped.
    ''' </summary>
    Private Const MSK_ACCESS_DENIED = "*.* ACCESS_DENIED"

    ''' <summary>
    ''' Inheritance marks stripped from short rights in RdnWithPermissions, so "(OI)(CI)F" becomes
    ''' "F".
    ''' </summary>
    Private Const C_I = "(CI)"
    Private Const O_I = "(OI)"
    Private Const N_P = "(NP)"
    Private Const I_O = "(IO)"
    Private Const I_D = "(ID)"

    ''' <summary>
    ''' Like pattern for a two-letter mark in parentheses: "(OI)", "(CI)", "(NP)" and "(IO)" match,
    ''' but "(ID)" does not, because D is outside the second set. ExactlyFolder treats any matching
    ''' line as proof of a folder.
    ''' </summary>
    Private Const MSK_FLAG = "*([CONI][IPO])*"

    Private Const COPY_FOLDS = "Копирование папок"
    Private Const COPY_FILES = "Копирование файлов"
    Private Const FROM_COLON = "Из: "
    Private Const TO_COLON = "в: "
    Private Const SET_PERM_TO_FOLDS = "Назначение прав доступа к папкам"
    Private Const SET_PERM_TO_FILES = "Назначение прав доступа к файлам"

    Private Const WAITING = "Ожидаем..."
    Public Const USERS = "Пользователей — "
    Public Const FILES = "Файлов — "
    Public Const FOLDERS = "Папок — "
    Public Const SELECTED = "Выделено — "
    Private Const READING_DATA = "Чтение данных... "
    Private Const OBRABOTKA_DATA = "Обработка данных... "
    Private Const FOUND_FOLDERS = "Поиск папок..."
    Private Const FOUND_FILES = "Поиск файлов..."

    ''' <summary>
    ''' RdnWithPermissions puts one of these prefixes before every rights string, and SetPermissions
    ''' removes it again before the rights go to the utility.
    ''' </summary>
    Public Const FILE_ = "file_"
    Public Const FOLD_ = "fold_"
    Public Const PERM_ = "perm_"
    Public Const FORMAT_0 = "{0}"
    Public Const CMD_EXE = "cmd.exe"
    Private Const CACLS_EXE = "Cacls.exe"
    Private Const ICACLS_EXE = "iCacls.exe"
    ''' <summary>
    ''' Switch strings keep their spaces so they can be appended directly; E_C_P replaces one
    ''' account's rights and E_C_R revokes them, with /E editing the existing list and /C carrying
    ''' on past errors.
    ''' </summary>
    Private Const PARAM_C = " /C "
    Private Const PARAM_E = " /E "
    Private Const PARAM_P = " /P "
    Private Const PARAM_R = " /R "
    Private Const E_P = " /E /P "
    Private Const E_R = " /E /R "
    Private Const E_C_P = " /E /C /P "
    Private Const E_C_R = " /E /C /R "
    ''' <summary>
    ''' Command text is built with this prefix at the front and then cut off by its length, so only
    ''' the path and switches become process arguments.
    ''' </summary>
    Private Const C_CACLS_S1 = " /C Cacls.exe "
    Private Const CMD_C_CACLS = "cmd.exe /C Cacls.exe "

    ''' <summary>
    ''' Row indexes of the rights table: I_USER and I_RDN_NAME share row 0 (the bare account name),
    ''' I_FOLD and I_RDN_FOLD share row 1 (the text before the last B_S), and I_PERM is row 2 (the
    ''' prefixed rights).
    ''' </summary>
    Public Const I_TOP_FOLD As Integer = 0
    Public Const I_RDN_NAME As Integer = 0
    Public Const I_RDN_FOLD As Integer = 1

    Public Const I_USER As Integer = 0
    Public Const I_FOLD As Integer = 1
    Public Const I_PERM As Integer = 2
    Public Const I_MAX As Integer = 2

    ''' <summary>
    ''' Row indexes into gsaRdnFam; I_INI_MAX is the last column index, so 201 records (0 to 200)
    ''' are loaded.
    ''' </summary>
    Public Const I_INI_RDN As Integer = 0
    Public Const I_INI_FAM As Integer = 1
    Public Const I_INI_DEP As Integer = 2
    Public Const I_INI_TEL As Integer = 3
    Public Const I_INI_MAX As Integer = 200
    ''' <summary>
    ''' Four rows (account, surname, department, phone) by 201 columns, filled by FillingArrayRdnFam
    ''' and read by the lookup functions.
    ''' </summary>
    Public gsaRdnFam(I_INI_TEL, I_INI_MAX) As String

    ''' <summary>
    ''' Overwritten at the end of every GetPermissions call that gets past its early exits,
    ''' including the re-reads made by SetPermissions.
    ''' </summary>
    Public giFoldsCount As Integer = 0
    Public giFilesCount As Integer = 0

    ''' <summary>
    ''' Every account name met while parsing, with row 0 holding the name and row 1 the domain part;
    ''' RdnWithPermissions fills the first empty slot and never adds a name twice.
    ''' </summary>
    Public gArrUsers(I_RDN_FOLD, MAX_USERS) As String
    Dim mPathUserPerm(I_RDN_FOLD, MAX_USERS) As String

    ''' <summary>
    ''' Folder and file lists the form works on; SetNewFoldersPermissions and NewPermToArrFiles
    ''' refresh their rights in place, matched by path.
    ''' </summary>
    Public gArrFolds(MAX_FOLDS) As clsEntry
    Public gArrFiles(MAX_FILES) As clsEntry

    ''' <summary>
    ''' Used to read a saved listing back; live utility output is decoded with code page 866
    ''' instead.
    ''' </summary>
    Public oTextEncoding As System.Text.Encoding = System.Text.Encoding.Default

    ''' <summary>
    ''' Fills arrFold and arrFile either from the saved listing (bPermFromBP) or from one Cacls.exe
    ''' run per path, then trims both arrays to the counts found. The counters go ByRef into
    ''' AccessRightFromTxt, so the results of several paths land one after another in the same
    ''' arrays. arrFile is trimmed and counted only when bModeFiles is set; otherwise it keeps its
    ''' full MAX_FILES size of empty slots.
    ''' </summary>
    Public Sub GetPermissions(ByRef arrPath() As String, _
                              ByRef arrFold() As clsEntry, _
                              ByRef arrFile() As clsEntry, _
                                    sForAllSubFolders As String, _
                                    bModeFiles As Boolean, _
                                    lblStatus As ToolStripStatusLabel, _
                                    Optional bPermFromBP As Boolean = False, _
                                    Optional bToBP As Boolean = False)

        ' The caller's arrays are always replaced, so entries from a previous call never survive,
        ' even on the early exits below.
        ReDim arrFold(MAX_FOLDS)
        ReDim arrFile(MAX_FILES)
        If ExitSub(ObjectIsEmpty(arrPath, ""), lblStatus) Then Exit Sub
        Dim iFoldsCount As Integer = 0
        Dim iFilesCount As Integer = 0

        If bPermFromBP Then
            If Not FileExists(gffnMiviRio) Then
                MsgExcl("Не доступен файл" & ControlChars.CrLf & gffnMiviRio) : Exit Sub
            Else
                Dim sAllText As String = File.ReadAllText(gffnMiviRio, oTextEncoding)
                Dim iStartPerm As Integer = -1, iStartTxt As Integer = -1

                Dim sHead As String = ""
                Dim sPerm As String = ""
                ' A snapshot starts with a "MiviRio " marker and a header that runs to the first
                ' blank line; the listing follows. If the marker or the blank line is missing, no
                ' data is reported.
                iStartTxt = sAllText.IndexOf(BP_S1)
                If iStartTxt > -1 Then
                    iStartTxt = sAllText.IndexOf(ControlChars.CrLf & ControlChars.CrLf)
                    If iStartTxt > 0 Then
                        sHead = sAllText.Substring(0, iStartTxt)
                        sAllText = sAllText.Substring(iStartTxt + (ControlChars.CrLf & ControlChars.CrLf).Length)
                    End If
                End If

                If iStartTxt < 0 Then
                    MsgExcl("Не найдены данные в файле" & ControlChars.CrLf & gffnMiviRio) : Exit Sub

                Else
                    Dim iIndexCacls As Integer = sHead.IndexOf(CACLS_EXE)
                    ' The path lies between "Cacls.exe " and the next " /" switch, so a path that
                    ' itself starts with "/" is kept whole. For the header "Cacls.exe C:\Data /T /C",
                    ' the start is 10 and " /" is at 17, so the path is "C:\Data". With no switch
                    ' after it, Substring throws, the empty catch leaves sPerm empty, and the user is
                    ' told no path was found.
                    Dim iIndPathStart As Integer = iIndexCacls + CACLS_EXE.Length + 1
                    Dim iIndPathEnd As Integer = sHead.IndexOf(" /", iIndPathStart)

                    Try
                        sPerm = sHead.Substring(iIndPathStart, iIndPathEnd - iIndPathStart)
                    Catch ex As Exception
                    End Try

                    If sPerm.Length = 0 Then
                        MsgExcl("Не найден путь в файле" & ControlChars.CrLf & gffnMiviRio) : Exit Sub

                    Else
                        ' A path holding spaces was written in quotes into the saved header; the
                        ' quotes are dropped so the path matches its text inside the listing.
                        If sPerm Like """*""" Then sPerm = sPerm.Substring(1, sPerm.Length - 2)
                        ' An empty sArg and a False save flag stop the listing being read from
                        ' being written back to the same file.
                        AccessRightFromTxt(sAllText, sPerm, "", arrFold, arrFile, iFoldsCount, iFilesCount, bModeFiles, False, bPermFromBP, lblStatus)
                    End If
                End If
            End If

        Else
            For i As Integer = 0 To arrPath.GetUpperBound(0)

                If arrPath(i) Is Nothing Then Continue For

                StatusMessage(lblStatus, WAIT_WHILE_READING & S3 & arrPath(i))
                ' Trailing B_S characters are removed because the path serves both in the command
                ' and as the split key that cuts the output into per-path blocks.
                While arrPath(i)(arrPath(i).Length - 1).Equals(B_S)
                    arrPath(i) = arrPath(i).Substring(0, arrPath(i).Length - 1)
                End While

                ' The builder begins with "/C Cacls.exe " so the same text can serve as the saved
                ' listing's header; the prefix is cut off again for the arguments.
                Dim sbArg As New System.Text.StringBuilder(PARAM_C.TrimStart)
                sbArg.Append(CACLS_EXE).Append(" ")
                ' A path with a space is quoted so the utility sees it as one argument.
                If arrPath(i).IndexOf(" ") > 0 Then
                    sbArg.Append("""").Append(arrPath(i)).Append("""")
                Else
                    sbArg.Append(arrPath(i))
                End If
                ' With a single path the subfolder switch is added; with several, the first path
                ' is listed alone and each later path gets the switch.
                If i = 0 Then
                    If arrPath.GetUpperBound(0) = 0 Then sbArg.Append(sForAllSubFolders.TrimEnd)
                Else
                    sbArg.Append(sForAllSubFolders.TrimEnd)
                End If
                sbArg.Append(PARAM_C)

                Dim oProcessStartInfo As New System.Diagnostics.ProcessStartInfo
                Dim oProcess As New System.Diagnostics.Process
                With oProcessStartInfo
                    .FileName = System.IO.Path.Combine(System.Environment.SystemDirectory, CACLS_EXE)
                    .UseShellExecute = False
                    .RedirectStandardOutput = True
                    .RedirectStandardError = True

                    ' Output is decoded as code page 866 so that Cyrillic account names read
                    ' correctly.
                    .StandardOutputEncoding = System.Text.Encoding.GetEncoding(866)
                    .CreateNoWindow = True
                    ' Removing the 13 characters of "/C Cacls.exe " leaves only the path, the
                    ' subfolder switch and the trailing " /C ".
                    .Arguments = sbArg.ToString.Substring(C_CACLS_S1.TrimStart.Length)
                End With

                With oProcess
                    .StartInfo = oProcessStartInfo
                    .EnableRaisingEvents = True
                    .Start()
                    ' Standard error is drained in the background, so many error lines cannot fill
                    ' its pipe and stop the utility before its listing ends.
                    .BeginErrorReadLine()
                    ' The output is read to its end before waiting, so the utility never blocks on
                    ' a full output pipe.
                    Dim sResult As String = .StandardOutput.ReadToEnd
                    ' Only the first path passes its command text, which AccessRightFromTxt hands
                    ' to MiviRioWriteAllText as the saved listing's header; later paths pass an
                    ' empty string, so their output is appended.
                    If i > 0 Then sbArg.Remove(0, sbArg.Length)
                    AccessRightFromTxt(sResult, arrPath(i), sbArg.ToString, arrFold, arrFile, iFoldsCount, iFilesCount, bModeFiles, bToBP, bPermFromBP, lblStatus)
                    ' Waiting also lets the error reader finish before the process is released.
                    .WaitForExit()
                    .Dispose()
                End With
            Next
        End If

        Dim sbOut As New System.Text.StringBuilder(OBRABOTKA_DATA)
        sbOut.Append(FOLDERS).Append(iFoldsCount)
        If bModeFiles Then sbOut.Append(" ").Append(FILES).Append(iFilesCount)
        StatusMessage(lblStatus, sbOut.ToString)

        ' With zero entries the upper bound becomes -1, which leaves an empty array rather than
        ' Nothing.
        ReDim Preserve arrFold(iFoldsCount - 1)
        giFoldsCount = iFoldsCount
        If bModeFiles Then
            ReDim Preserve arrFile(iFilesCount - 1)
            giFilesCount = iFilesCount
        End If
    End Sub

    ''' <summary>
    ''' Parses one utility listing by splitting it on the root path pt: block 1 holds the root's own
    ''' accounts, and each later block starts with the rest of a child path followed by its first
    ''' account. For each block it works out the full path and whether it is a folder or a file,
    ''' then stores a new clsEntry at arrFold(d) or arrFile(f) and advances that counter. Blocks
    ''' that resolve to neither, or to a file when bModeFiles is off, are dropped.
    ''' </summary>
    Private Sub AccessRightFromTxt(ByVal txt As String, _
                                   ByVal pt As String, _
                                   ByVal sArg As String, _
                                   ByRef arrFold() As clsEntry, _
                                   ByRef arrFile() As clsEntry, _
                                   ByRef d As Integer, _
                                   ByRef f As Integer, _
                                   ByVal bModeFiles As Boolean, _
                                   ByVal bToMiviRio As Boolean, _
                                   ByVal bPermFromMiviRio As Boolean, _
                                   ByVal lblStatus As ToolStripStatusLabel)

        Dim sbStatus As New System.Text.StringBuilder(100)
        ' When the whole output equals the utility's non-NTFS message there is no listing, so the
        ' user is told and nothing is parsed or saved.
        If txt.Equals(CACLS_FOR_NTFS) Then MsgExcl(PRAVOS_FOR_NTFS) : Exit Sub
        ' Saving happens before the empty-output and usage-text checks, so such output is still
        ' written to the listing file.
        If bToMiviRio And Not bPermFromMiviRio Then
            If sArg.Length > 0 Then
                MiviRioWriteAllText(sArg, txt)
            Else
                MiviRioAppendAllText(txt)
            End If
        End If

        If ExitSub(txt.Length = 0, lblStatus) Then Exit Sub
        ' Output containing "Displays" is taken as the utility's usage text and is not parsed.
        If ExitSub(txt.IndexOf("Displays") > -1, lblStatus) Then Exit Sub

        ' Appending a colon gives these unresolved-account lines the "account:rights" shape that
        ' RdnWithPermissions needs.
        txt = txt.Replace("<Домен для учетной записи не найден>", "<Домен для учетной записи не найден>:")
        txt = txt.Replace("<Account Domain not found>", "<Account Domain not found>:")

        ' Block 0 is whatever comes before the first occurrence of pt and is never read, so the
        ' loop starts at 1.
        Dim arr() As String = Split(txt, pt)


        For i As Integer = 1 To arr.GetUpperBound(0)
            If arr(i) Is Nothing Then Exit For
            If arr(i).IndexOf(MSK_ACCESS_DENIED) > -1 Then Continue For

            Dim bFoldIsTrue As Boolean = False, bFileIsTrue As Boolean = False
            Dim arrLines() As String = Split(arr(i), vbCrLf) ' Режем все строки текста блока на массив строк
            Dim jMax As Integer = arrLines.GetUpperBound(0)
            Dim logFoldOrFile As New System.Text.StringBuilder

            ' The first block always belongs to pt itself, so its type is checked on disk
            ' directly, even when reading a saved listing.
            If i = 1 Then
                logFoldOrFile.Remove(0, logFoldOrFile.Length).Append(pt)
                bFoldIsTrue = DirectoryExists(logFoldOrFile.ToString)
                If Not bFoldIsTrue Then bFileIsTrue = FileExists(logFoldOrFile.ToString)
            Else
                Dim j2 As Integer = 0 ' Номер строки, с которой начинается расшифровка прав доступа
                ' A line with an inheritance mark settles the block as a folder before any disk
                ' check.
                bFoldIsTrue = ExactlyFolder(arrLines)
                Dim sPath As String = ExactlyPath(arrLines(0))

                If sPath.Length > 0 Then
                    logFoldOrFile.Remove(0, logFoldOrFile.Length)
                    logFoldOrFile.Append(pt).Append(sPath)
                Else
                    For j2 = 1 To jMax
                        If arrLines(j2).TrimStart.Length > 0 Then
                            Dim n As String = arrLines(j2).Trim
                            If n.IndexOf(":") > 0 Then
                                Dim lTrim As Integer = arrLines(j2).Length - arrLines(j2).TrimStart.Length
                                logFoldOrFile.Remove(0, logFoldOrFile.Length)
                                logFoldOrFile.Append(pt).Append(arrLines(0).Substring(0, lTrim - pt.Length - 1))
                                ' Drops the child path and one space, as for a known account below.
                                arrLines(0) = arrLines(0).Substring(lTrim - pt.Length)
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' Drops the child path and the space after it so the first line starts with the
                ' account; e.g. "\x BUILTIN\Users:R" becomes "BUILTIN\Users:R".
                If sPath.Length > 0 Then arrLines(0) = arrLines(0).Substring(sPath.Length + 1)

                ' j2 stays at or below jMax when the loop above left early on a found column or
                ' never ran because sPath was found; if the loop ran through, or could not run on
                ' a one-line block, j2 ends above jMax.
                If sPath.Length > 0 Or j2 <= jMax Then ' 1-я строка - путь к папке

                    If Not bFoldIsTrue Then
                        ' A saved listing may name paths that are not on this machine, so the type
                        ' is guessed from the name with ProbablyFile, and anything else counts as
                        ' a folder.
                        If bPermFromMiviRio Then
                            bFileIsTrue = ProbablyFile(logFoldOrFile.ToString)
                            bFoldIsTrue = Not bFileIsTrue
                        Else
                            bFoldIsTrue = DirectoryExists(logFoldOrFile.ToString)
                            ' The file check is made only in files mode; without that mode a path
                            ' that is not a folder stays neither and is dropped.
                            If Not bFoldIsTrue And bModeFiles Then bFileIsTrue = FileExists(logFoldOrFile.ToString)
                        End If
                    End If

                Else
                    arrLines(0) = pt & arrLines(0)
                    Dim j3 As Integer = arrLines(0).Trim.LastIndexOf(" ")
                    If Not bPermFromMiviRio Then
                        While j3 > 0
                            logFoldOrFile.Remove(0, logFoldOrFile.Length).Append(arrLines(0).Substring(0, j3))
                            bFoldIsTrue = DirectoryExists(logFoldOrFile.ToString)
                            If bFoldIsTrue Then Exit While
                            bFileIsTrue = FileExists(logFoldOrFile.ToString)
                            If bFileIsTrue Then Exit While
                            j3 = arrLines(0).LastIndexOf(" ", j3 - 1)
                        End While
                    End If

                    If bFoldIsTrue Or (bFileIsTrue And bModeFiles) Then
                        ' Removes the found path and its trailing space from the first line.
                        arrLines(0) = arrLines(0).Substring(logFoldOrFile.Length + 1)
                    End If
                End If
            End If

            ' Заполнение в массив arrFold/arrFile, если это папка/файл
            Select Case True
                Case bFoldIsTrue
                    arrFold(d) = New clsEntry
                    With arrFold(d)
                        .FullPath = logFoldOrFile.ToString
                        .GroupOrUserPerm = RdnWithPermissions(arrLines, FOLD_)
                    End With
                    d += 1

                Case bFileIsTrue And bModeFiles
                    arrFile(f) = New clsEntry
                    With arrFile(f)
                        .FullPath = logFoldOrFile.ToString
                        .GroupOrUserPerm = RdnWithPermissions(arrLines, FILE_)
                    End With
                    frmMain.ImageListAddIcon(logFoldOrFile.ToString)
                    f += 1
            End Select

            ' The status bar is redrawn every 25 blocks.
            If i Mod 25 = 0 Then
                sbStatus.Remove(0, sbStatus.Length).Append(OBRABOTKA_DATA)
                sbStatus.Append(FOLDERS).Append(d)
                If bModeFiles Then sbStatus.Append(" ").Append(FILES).Append(f)
                StatusMessage(lblStatus, sbStatus.ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the status label when the condition holds and returns the condition unchanged, so a
    ''' caller can test and leave in one line.
    ''' </summary>
    Private Function ExitSub(ByVal bTrue As Boolean, _
                             ByVal lblStatus As ToolStripStatusLabel) As Boolean
        If bTrue Then StatusMessage(lblStatus, "")
        Return bTrue
    End Function

    ''' <summary>
    ''' Returns True as soon as any line of the block carries a mark matching MSK_FLAG.
    ''' </summary>
    Private Function ExactlyFolder(ByVal arrLines() As String) As Boolean
        For cou As Integer = 0 To arrLines.GetUpperBound(0)
            If arrLines(cou) Like MSK_FLAG Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the trimmed text before the first known account prefix, checking the prefixes in a
    ''' fixed order; a match at index 0 is ignored because no path comes before it, and "" means no
    ''' prefix was found. The CREATOR OWNER forms have no leading space, so the trim removes the gap
    ''' before them.
    ''' </summary>
    Private Function ExactlyPath(ByVal sLine As String) As String
        Dim ind As Integer

        ind = sLine.IndexOf(S_BUILTIN_BS, 0, StringComparison.CurrentCultureIgnoreCase)
        If ind > 0 Then Return sLine.Substring(0, ind).Trim

        ind = sLine.IndexOf(S_NT_AUTHORITY_BS, 0, StringComparison.CurrentCultureIgnoreCase)
        If ind > 0 Then Return sLine.Substring(0, ind).Trim

        ind = sLine.IndexOf(S_USR_BS, 0, StringComparison.CurrentCultureIgnoreCase)
        If ind > 0 Then Return sLine.Substring(0, ind).Trim

        ind = sLine.IndexOf(S_RES_BS, 0, StringComparison.CurrentCultureIgnoreCase)
        If ind > 0 Then Return sLine.Substring(0, ind).Trim

        ind = sLine.IndexOf(CREATOR_OWNER_E, 0, StringComparison.CurrentCultureIgnoreCase)
        If ind > 0 Then Return sLine.Substring(0, ind).Trim

        ind = sLine.IndexOf(CREATOR_OWNER_R, 0, StringComparison.CurrentCultureIgnoreCase)
        If ind > 0 Then Return sLine.Substring(0, ind).Trim


        Return ""

    End Function

    ''' <summary>
    ''' Guesses a file from its name alone: a final dot followed by one to four letters, or by three
    ''' letters, a dot and one to three digits. E.g. "a.txt" and "log.txt.12" match, while "v1.2"
    ''' and "folder" do not.
    ''' </summary>
    Private Function ProbablyFile(ByVal sPath As String) As Boolean

        If sPath Like "*.[a-zA-Z]" Then Return True
        If sPath Like "*.[a-zA-Z][a-zA-Z]" Then Return True
        If sPath Like "*.[a-zA-Z][a-zA-Z][a-zA-Z]" Then Return True
        If sPath Like "*.[a-zA-Z][a-zA-Z][a-zA-Z].#" Then Return True
        If sPath Like "*.[a-zA-Z][a-zA-Z][a-zA-Z].##" Then Return True
        If sPath Like "*.[a-zA-Z][a-zA-Z][a-zA-Z].###" Then Return True
        If sPath Like "*.[a-zA-Z][a-zA-Z][a-zA-Z][a-zA-Z]" Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Reads the source tree with subfolders and files, maps every path to the target by replacing
    ''' sPathFrom with sPathTo, creates the folders, copies the files and applies each entry's read
    ''' rights to its copy. Folders are created before any file is copied, so each file's target
    ''' folder already exists. Creation and copy errors are swallowed per entry, and rights are
    ''' still applied to the whole list afterwards.
    ''' </summary>
    Public Sub CopyWithPermissions(sPathFrom As String, _
                                   sPathTo As String, _
                                   bOverwrite As Boolean, _
                                   lblStatus As ToolStripStatusLabel, _
                                   lblCopy As Label, _
                                   lblCopyFrom As Label, _
                                   lblCopyTo As Label)


        Dim arrFoldNew() As clsEntry = Nothing
        Dim arrFileNew() As clsEntry = Nothing

        Dim sArrPath() As String = {sPathFrom}
        GetPermissions(sArrPath, arrFoldNew, arrFileNew, FOR_ALL_SUBFOLDERS, True, lblStatus, False, False)

        If arrFoldNew IsNot Nothing AndAlso arrFoldNew.Length > 0 Then
            lblCopy.Text = COPY_FOLDS
            lblCopy.Refresh()

            For i As Integer = 0 To arrFoldNew.GetUpperBound(0)
                Dim sFromPath As String = arrFoldNew(i).FullPath
                ' String.Replace changes every occurrence of sPathFrom and is case-sensitive.
                arrFoldNew(i).FullPath = sFromPath.Replace(sPathFrom, sPathTo)

                Try
                    ' Directory.CreateDirectory also makes any missing parent folders; the labels
                    ' are updated only when the folder is confirmed to exist.
                    If Not DirectoryExists(arrFoldNew(i).FullPath) Then System.IO.Directory.CreateDirectory(arrFoldNew(i).FullPath)
                    If DirectoryExists(arrFoldNew(i).FullPath) Then
                        lblCopyFrom.Text = FROM_COLON & sFromPath
                        lblCopyTo.Text = TO_COLON & arrFoldNew(i).FullPath
                    End If
                Catch ex As Exception
                End Try

            Next

            lblCopy.Text = SET_PERM_TO_FOLDS
            lblCopy.Refresh()
            ' With bCopyWithPermissions True, SetPermissions neither re-reads each path nor
            ' touches the form's lists; passing sArrRDN as Nothing makes it apply each entry's own
            ' rights.
            SetPermissions(arrFoldNew, Nothing, "", True, FOR_ALL_SUBFOLDERS, True, Nothing, False, True)
        End If

        If arrFileNew IsNot Nothing AndAlso arrFileNew.Length > 0 Then
            lblCopy.Text = COPY_FILES
            lblCopy.Refresh()
            For i As Integer = 0 To arrFileNew.GetUpperBound(0)
                Dim sFromFile As String = arrFileNew(i).FullPath
                arrFileNew(i).FullPath = arrFileNew(i).FullPath.Replace(sPathFrom, sPathTo)

                Try
                    ' When bOverwrite is False, an existing target makes File.Copy throw; the
                    ' exception is caught and that entry is skipped.
                    System.IO.File.Copy(sFromFile, arrFileNew(i).FullPath, bOverwrite)

                    If FileExists(arrFileNew(i).FullPath) Then
                        lblCopyFrom.Text = FROM_COLON & sFromFile
                        lblCopyTo.Text = TO_COLON & arrFileNew(i).FullPath
                    End If
                Catch ex As Exception
                End Try
            Next

            lblCopy.Text = SET_PERM_TO_FILES
            lblCopy.Refresh()
            ' Files get no subfolder switch, so each run touches only that file.
            SetPermissions(arrFileNew, Nothing, "", True, "", True, Nothing, False, True)
        End If

    End Sub

    ''' <summary>
    ''' Applies rights to each entry by starting Cacls.exe once per account and waiting for it, so
    ''' the runs never overlap. The accounts come from the entry's own table when sArrRDN is
    ''' Nothing; otherwise every name in sArrRDN gets sPermission. An empty rights string revokes
    ''' the account. Outside add and copy modes, each path is then re-read and its fresh rights are
    ''' merged back; in that mode sArrRDN must hold at least one name, because its first name is
    ''' passed on.
    ''' </summary>
    Public Sub SetPermissions(ByRef arrEntry() As clsEntry, _
                              ByVal sArrRDN() As String, _
                              ByVal sPermission As String, _
                              ByVal bFoldPermChange As Boolean, _
                              ByVal sForAllSubFolders As String, _
                              ByVal bModeFiles As Boolean, _
                              ByVal lblStatus As ToolStripStatusLabel, _
                              Optional bAddGroupOrUser As Boolean = False, _
                              Optional bCopyWithPermissions As Boolean = False)

        Dim arrFoldNew() As clsEntry = Nothing
        Dim arrFileNew() As clsEntry = Nothing
        Dim sSubFolders As String = sForAllSubFolders.TrimEnd
        Dim uBoundArrFold As Integer = arrEntry.GetUpperBound(0) ' Записей...
        Dim oProcessStartInfo As New System.Diagnostics.ProcessStartInfo
        With oProcessStartInfo
            .FileName = System.IO.Path.Combine(System.Environment.SystemDirectory, CACLS_EXE)
            .UseShellExecute = False
            .CreateNoWindow = True
        End With

        ' The wait message is shown only when there is more than one entry or a subfolder switch
        ' is given.
        If uBoundArrFold > 0 Or sForAllSubFolders.Length > 0 Then StatusMessage(lblStatus, WAIT_WHILE_WRITING)
        For i As Integer = 0 To uBoundArrFold

            If arrEntry(i) Is Nothing Then Continue For
            Dim namFold As String = arrEntry(i).FullPath
            Dim iLenFold As Integer = namFold.Length
            If namFold.Substring(iLenFold - 1).Equals("\") Then iLenFold -= 1

            Dim sbPathWithSpace As New System.Text.StringBuilder
            If namFold.IndexOf(" ") > 0 Then
                sbPathWithSpace.Append("""").Append(namFold).Append("""")
            Else
                sbPathWithSpace.Append(namFold)
            End If

            Dim sbCmdCacls As New System.Text.StringBuilder(C_CACLS_S1)
            sbCmdCacls.Append(sbPathWithSpace).Append(sSubFolders)
            Dim arrGroupOrUserPerm(,) As String = Nothing
            If sArrRDN Is Nothing Then
                ' Only row I_USER (the bare name) and row I_PERM are used, so the domain part of
                ' an account is not passed to the utility.
                arrGroupOrUserPerm = arrEntry(i).GroupOrUserPerm

            Else
                ' Row I_FOLD is left empty here, since the command needs only names and rights.
                ReDim arrGroupOrUserPerm(I_MAX, sArrRDN.GetUpperBound(0))
                For j As Integer = 0 To sArrRDN.GetUpperBound(0)
                    arrGroupOrUserPerm(I_USER, j) = sArrRDN(j)
                    arrGroupOrUserPerm(I_PERM, j) = sPermission
                Next
            End If

            For j As Integer = 0 To arrGroupOrUserPerm.GetUpperBound(1)
                Dim sbUserOrGroup As New System.Text.StringBuilder(
                    If(arrGroupOrUserPerm(I_USER, j).IndexOf(" ") > 0,
                    """" & arrGroupOrUserPerm(I_USER, j) & """",
                             arrGroupOrUserPerm(I_USER, j)))
                ' An entry's own rights carry their "fold_"/"file_" prefix, which the utility does not take.
                Dim sbPerm As New System.Text.StringBuilder(arrGroupOrUserPerm(I_PERM, j).Replace(FOLD_, "").Replace(FILE_, ""))

                Dim sbArg As New System.Text.StringBuilder
                sbArg.Append(sbCmdCacls)
                ' E.g. the name "Y u" with rights "fold_R" adds ' /E /C /P "Y u":R ' after the
                ' path, and with rights "" it adds ' /E /C /R "Y u" '.
                If sbPerm.Length = 0 Then
                    sbArg.Append(E_C_R).Append(sbUserOrGroup)
                Else
                    sbArg.Append(E_C_P).Append(sbUserOrGroup).Append(":").Append(sbPerm)
                End If
                sbArg.Append(" ")
                oProcessStartInfo.Arguments = sbArg.ToString.Substring(C_CACLS_S1.Length)

                Dim oProcess As New System.Diagnostics.Process
                With oProcess
                    .StartInfo = oProcessStartInfo
                    .Start()
                    .WaitForExit()
                    .Dispose()
                End With
            Next

            If bAddGroupOrUser = False And bCopyWithPermissions = False Then
                ' Re-reads the changed path with the same subfolder switch, so the stored rights
                ' show what the utility actually set.
                GetPermissions(New String() {namFold}, arrFoldNew, arrFileNew, sForAllSubFolders, bModeFiles, lblStatus, False, False)

                If bFoldPermChange Then
                    ' Folder rights are merged by path; files are refreshed through the form only
                    ' when the full subfolder switch was used or when folder rights were not being
                    ' changed.
                    SetNewFoldersPermissions(arrFoldNew)
                    If sForAllSubFolders.Equals(FOR_ALL_SUBFOLDERS) Then
                        frmMain.SetFilesNewPermissions(arrFileNew, sArrRDN(0))
                    End If
                Else
                    frmMain.SetFilesNewPermissions(arrFileNew, sArrRDN(0))
                End If
            End If

        Next
        If bAddGroupOrUser = False And bCopyWithPermissions = False Then
            If bFoldPermChange Then frmMain.FillingFoldersAfterUpdate(sArrRDN(0), sForAllSubFolders)
            ' The label shows the number of visible files over the total in gArrFiles.
            frmMain.lblFilesCount.Text = FILES & frmMain.lvFiles.Items.Count.ToString & S1_SLASH_S1 & (gArrFiles.GetUpperBound(0) + 1).ToString
            frmMain.lvFiles.Sort()

            StatusMessage(lblStatus, "")
        End If

    End Sub

    ' Возвращает информацию о доступе из массива - упорядоченных строк
    Public Function RdnWithPermissions(ByRef arrUserPerm() As String,
                                       ByRef sPref As String) As String(,)

        ' Builds the rights table for one block: each line "domain B_S name:rights" becomes a
        ' column holding the domain, the name, and sPref followed by a rights letter. Only the
        ' first line for each name is kept, and each new name is also added to gArrUsers if it is
        ' not there yet. The result is trimmed to the columns found, so zero accounts give a table
        ' with no columns.
        Dim arrGroupUserPerms(I_MAX, MAX_USERS) As String
        Dim jFold As Integer = 0

        Dim jUserPerm As Integer = 0 ' Количество найденных и записанных пар Пользователь/Право_Доступа
        Dim iUserPermMax As Integer = arrUserPerm.GetUpperBound(0)

        Try
            For i As Integer = 0 To iUserPermMax
                Dim sRecord = arrUserPerm(i).Trim
                If sRecord.Length = 0 Then Continue For

                Dim iDela As Integer = sRecord.IndexOf(":")
                ' Lines with no colon after position 0 are skipped, such as the constant lines of
                ' a long rights listing; this is also what skips those lines when their account
                ' was a repeat.
                If iDela < 1 Then GoTo ContinueFor

                Dim sUserGroup As String = ""
                Try
                    sUserGroup = sRecord.Substring(0, iDela)
                Catch ex As Exception
                    MsgExcl("GetUsersAndPerms: " & ex.ToString)
                End Try

                ' The text before the last B_S is the domain and the rest is the name; with no
                ' B_S, or one at the very start, the whole text is the name and the domain is
                ' empty.
                Dim iPos As Integer = sUserGroup.LastIndexOf(B_S)
                Dim sbRdn As New System.Text.StringBuilder
                Dim sbDomain As New System.Text.StringBuilder

                If iPos > 0 Then
                    sbDomain.Append(sUserGroup.Substring(0, iPos).Trim)
                    sbRdn.Append(sUserGroup.Substring(iPos + 1).Trim)
                    If sbRdn.Length = 0 Then Continue For
                Else
                    sbRdn.Append(sUserGroup)
                End If

                ' j ends below jUserPerm only when the name is already in the table; otherwise it
                ' stops at the first empty column, which is jUserPerm.
                Dim j As Integer = 0
                For j = 0 To jUserPerm
                    If arrGroupUserPerms(I_RDN_NAME, j) Is Nothing Then Exit For
                    If sbRdn.ToString.Equals(arrGroupUserPerms(I_RDN_NAME, j)) Then Exit For
                Next
                If j = jUserPerm Then
                    For j = 0 To MAX_USERS
                        If gArrUsers(I_RDN_NAME, j) Is Nothing Then
                            gArrUsers(I_RDN_NAME, j) = sbRdn.ToString
                            gArrUsers(I_RDN_FOLD, j) = sbDomain.ToString
                            Exit For
                        Else
                            If sbRdn.ToString.Equals(gArrUsers(I_RDN_NAME, j)) Then Exit For
                        End If
                    Next

                    Dim sbPerm As New System.Text.StringBuilder(sPref)
                    iDela = sRecord.IndexOf(":")
                    Dim sPer As String = sRecord.Substring(iDela + 1).Trim
                    ' A rights text containing ":)" means the rights follow as uppercase constant
                    ' names on the next lines; otherwise the rights are short letters with
                    ' inheritance marks.
                    Dim iPer1 As Integer = sPer.IndexOf(":)")
                    If iPer1 = -1 Then
                        Dim sOnlySymbols As New System.Text.StringBuilder(sPer)
                        sOnlySymbols.Replace(O_I, "")
                        sOnlySymbols.Replace(C_I, "")
                        sOnlySymbols.Replace(N_P, "")
                        sOnlySymbols.Replace(I_O, "")
                        sOnlySymbols.Replace(I_D, "")
                        sbPerm.Append(sOnlySymbols)

                    Else
                        jFold = 0
                        Dim arrConstants(MAX_PERMS) As String
                        ' Constant lines are gathered until the next line with a colon, which is
                        ' the next account, and setting i to k - 1 makes the outer loop resume at
                        ' that line. Lines that are not fully uppercase are ignored. E.g.
                        ' FILE_GENERIC_READ and FILE_GENERIC_WRITE give "W".
                        For k As Integer = i + 1 To iUserPermMax
                            sRecord = arrUserPerm(k).Trim
                            If sRecord.Length > 0 Then
                                ' Упорядоченный массив констант
                                If sRecord.IndexOf(":") > 0 Then
                                    i = k - 1
                                    Exit For
                                Else
                                    If sRecord.Equals(sRecord.ToUpper) Then
                                        arrConstants(jFold) = sRecord
                                        jFold += 1
                                    End If
                                End If
                            End If
                        Next
                        sbPerm.Append(PermissionsOfConstants(arrConstants))
                    End If

                    arrGroupUserPerms(I_RDN_FOLD, jUserPerm) = sbDomain.ToString
                    arrGroupUserPerms(I_RDN_NAME, jUserPerm) = sbRdn.ToString
                    arrGroupUserPerms(I_PERM, jUserPerm) = sbPerm.ToString
                    jUserPerm += 1
                End If

ContinueFor:
            Next

        Catch ex As Exception
            MsgExcl("GetUsersAndPerms: " & ex.ToString)
        End Try

        ReDim Preserve arrGroupUserPerms(I_MAX, jUserPerm - 1)
        Return arrGroupUserPerms

    End Function

    ''' <summary>
    ''' Copies fresh rights onto the gArrFolds entries whose paths match, ignoring case. Each
    ''' matched entry in arrFolder is set to Nothing, so a fresh entry updates at most one global
    ''' entry and the caller's array is emptied as matches are made.
    ''' </summary>
    Public Sub SetNewFoldersPermissions(ByRef arrFolder() As clsEntry)

        If arrFolder Is Nothing Then Exit Sub
        If arrFolder.Length = 0 Then Exit Sub

        For i As Integer = 0 To gArrFolds.GetUpperBound(0)
            For j As Integer = 0 To arrFolder.GetUpperBound(0)
                If arrFolder(j) Is Nothing Then Continue For
                If gArrFolds(i).FullPath.Equals(arrFolder(j).FullPath, StringComparison.CurrentCultureIgnoreCase) Then
                    gArrFolds(i).GroupOrUserPerm = arrFolder(j).GroupOrUserPerm
                    arrFolder(j) = Nothing
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Works like SetNewFoldersPermissions but for gArrFiles, and paths must match case for case.
    ''' </summary>
    Public Sub NewPermToArrFiles(ByRef arrFiles() As clsEntry)

        If arrFiles Is Nothing Then Exit Sub
        If arrFiles.Length = 0 Then Exit Sub

        For i As Integer = 0 To gArrFiles.GetUpperBound(0)
            For j As Integer = 0 To arrFiles.GetUpperBound(0)
                If arrFiles(j) Is Nothing Then Continue For
                If gArrFiles(i).FullPath.Equals(arrFiles(j).FullPath) Then
                    gArrFiles(i).GroupOrUserPerm = arrFiles(j).GroupOrUserPerm
                    arrFiles(j) = Nothing
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Reduces a list of access-constant names to one letter, reading until the first Nothing. The
    ''' strongest kind found wins in the order F, C, W, R, N, so read plus write gives "W"; a list
    ''' with none of the known names gives "?".
    ''' </summary>
    Public Function PermissionsOfConstants(ByRef arrConst() As String) As String

        Dim isF, isR, isW, isC, isN As Boolean

        For i As Integer = 0 To arrConst.GetUpperBound(0)

            If arrConst(i) Is Nothing Then Exit For
            Select Case arrConst(i)
                Case GENERIC_ALL, FILE_ALL_ACCESS, MAXIMUM_ALLOWED
                    isF = True
                Case GENERIC_WRITE, FILE_GENERIC_WRITE, FILE_WRITE_DATA
                    isW = True
                Case GENERIC_READ, FILE_GENERIC_READ, FILE_READ_DATA
                    isR = True
                Case "C"
                    isC = True
                Case "N"
                    isN = True
            End Select
        Next

        Select Case True
            Case isF
                Return "F"
            Case isC
                Return "C"
            Case isW Or (isW And isR)
                Return "W"
            Case isR
                Return "R"
            Case isN
                Return "N"
            Case Else
                Return "?"
        End Select

    End Function

    ''' <summary>
    ''' Loads all 201 records from settings, one key per field with the record number appended (e.g.
    ''' KEY_FAM &amp; "5" for record 5's surname), passing "" as the default.
    ''' </summary>
    Public Sub FillingArrayRdnFam()
        Dim cou As Integer = 0
        Do
            gsaRdnFam(I_INI_RDN, cou) = oSett.GetSett(KEY_RDN & cou.ToString, "")
            gsaRdnFam(I_INI_FAM, cou) = oSett.GetSett(KEY_FAM & cou.ToString, "")
            gsaRdnFam(I_INI_DEP, cou) = oSett.GetSett(KEY_DEP & cou.ToString, "")
            gsaRdnFam(I_INI_TEL, cou) = oSett.GetSett(KEY_TEL & cou.ToString, "")
            cou += 1
        Loop While cou <= I_INI_MAX
    End Sub
    ''' <summary>
    ''' Reloads the table from settings on every call, then returns the account of the first record
    ''' whose surname matches, ignoring case, or the surname itself when none matches.
    ''' </summary>
    Public Function RdnByFamily(ByVal sFamily As String) As String
        FillingArrayRdnFam()
        If gsaRdnFam Is Nothing Then Return sFamily
        If gsaRdnFam.Length = 0 Then Return sFamily

        For i As Integer = 0 To gsaRdnFam.GetUpperBound(1)
            If gsaRdnFam(I_INI_FAM, i).Equals(sFamily, StringComparison.CurrentCultureIgnoreCase) Then Return gsaRdnFam(I_INI_RDN, i)
        Next

        Return sFamily
    End Function

    ''' <summary>
    ''' Unlike RdnByFamily this does not reload, so it reads whatever FillingArrayRdnFam last
    ''' loaded; the first record whose account matches, ignoring case, wins, and an unknown account
    ''' comes back unchanged.
    ''' </summary>
    Public Function FamilyByRDN(ByVal sRDN As String) As String
        If gsaRdnFam Is Nothing Then Return sRDN
        If gsaRdnFam.Length = 0 Then Return sRDN

        For i As Integer = 0 To gsaRdnFam.GetUpperBound(1)
            If gsaRdnFam(I_INI_RDN, i).Equals(sRDN, StringComparison.CurrentCultureIgnoreCase) Then Return gsaRdnFam(I_INI_FAM, i)
        Next

        Return sRDN
    End Function

    ''' <summary>
    ''' Uses the same search as FamilyByRDN, returning "" for an unknown account.
    ''' </summary>
    Public Function DepartmentByRDN(ByVal sRDN As String) As String
        If gsaRdnFam Is Nothing Then Return ""
        If gsaRdnFam.Length = 0 Then Return ""

        For i As Integer = 0 To gsaRdnFam.GetUpperBound(1)
            If gsaRdnFam(I_INI_RDN, i).Equals(sRDN, StringComparison.CurrentCultureIgnoreCase) Then Return gsaRdnFam(I_INI_DEP, i)
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Uses the same search as FamilyByRDN, returning "" for an unknown account.
    ''' </summary>
    Public Function TelephoneByRDN(ByVal sRDN As String) As String

        If gsaRdnFam Is Nothing Then Return ""
        If gsaRdnFam.Length = 0 Then Return ""

        For i As Integer = 0 To gsaRdnFam.GetUpperBound(1)
            If gsaRdnFam(I_INI_RDN, i).Equals(sRDN, StringComparison.CurrentCultureIgnoreCase) Then Return gsaRdnFam(I_INI_TEL, i)
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Matches against each item's Name key, not its displayed text, ignoring case; a name that is
    ''' blank after trimming is never found.
    ''' </summary>
    Public Function RdnIsExist(ByVal lvRDN As ListView, ByVal sRDN As String) As Boolean

        If lvRDN.Items.Count = 0 Then Return False

        sRDN = sRDN.Trim
        If sRDN.Length = 0 Then Return False

        For i As Integer = 0 To lvRDN.Items.Count - 1
            If sRDN.Equals(lvRDN.Items.Item(i).Name, StringComparison.CurrentCultureIgnoreCase) Then Return True
        Next
        Return False
    End Function

End Module
