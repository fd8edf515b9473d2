' Starts the program and holds the global state and constants the rest of it reads. Main fills the
' name, path, folder, short version and data file paths, then picks INI or registry settings and
' takes the command-line argument. It then either uninstalls, which clears saved settings and the
' folder context-menu entry, or tests write access and shows frmMain modally. The other routines
' add, check and remove that menu entry and wrap shell calls for icons, Properties dialogs and
' messages.
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.Environment
Module modStart
#Region " Declare Section "

    ''' <summary>
    ''' Called by GetIconHandle; with SHGFI_ICON the returned icon handle belongs to the caller and
    ''' is released with DestroyIcon.
    ''' </summary>
    Public Declare Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfoA" (<MarshalAs(UnmanagedType.LPStr)> ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As Integer
    Public Declare Function DestroyIcon Lib "user32" (ByVal hIcon As Integer) As Integer
    Public Structure SHFILEINFO
        Public hIcon As Integer
        Public iIcon As Integer
        Public dwAttributes As Integer
        Public szDisplayName As String
        Public szTypeName As String
    End Structure

    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpOperation As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFile As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpParameters As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Public Declare Function ShellExecuteEX Lib "shell32.dll" Alias "ShellExecuteEx" (ByRef SEI As SHELLEXECUTEINFO) As Integer

    'Declarations
    Public Structure SHELLEXECUTEINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public hwnd As Integer
        Public lpVerb As String
        Public lpFile As String
        Public lpParameters As String
        Public lpDirectory As String
        Public nShow As Integer
        Public hInstApp As Integer
        Public lpIDList As Integer
        Public lpClass As String
        Public hkeyClass As Integer
        Public dwHotKey As Integer
        Public hIcon As Integer
        Public hProcess As Integer
    End Structure
#End Region

    Public gbShowGrid As Boolean = False
    Public gbBreak As Boolean = False

    ' Путь и имя файла БрагинПравдос.txt
    Public gffnMiviRio As String = ""

    Public gsAppName As String = ""
    Public gsAppPath As String = ""
    Public gsAppDir As String = ""
    Public gsAppVer As String = ""
    ''' <summary>
    ''' Starts True and is replaced in Main by the IsAdmin write test, but only when the program is
    ''' not uninstalling.
    ''' </summary>
    Public gbAdmin As Boolean = True
    Public gsFileINI As String = ""
    ''' <summary>
    ''' Text after the executable path on the command line, with blanks and outer quotes trimmed;
    ''' empty when no argument was given.
    ''' </summary>
    Public gsCmdArg As String = ""

    ''' <summary>
    ''' True means clsSettings reads and writes the INI file; False means the VB registry settings
    ''' for gsAppName. Set once in Main before frmMain opens.
    ''' </summary>
    Public gbIni As Boolean = False

    Public oSett As New clsSettings

#Region " Public Const Section "
    Public Const MIVIRIO As String = "БрагинПравдос"
    ' Пустая строка
    Public Const NS As [String] = ""
    Public Const S1 As [String] = " "
    Public Const S2 As [String] = "  "
    Public Const S3 As [String] = "   "
    ' Ключи ini-файла
    Public Const KEY_RDN As String = "Rdn"
    Public Const KEY_FAM As String = "Fam"
    Public Const KEY_DEP As String = "Dep"
    Public Const KEY_TEL As String = "Tel"

    Public Const SYM_POINT As [String] = "."
    Public Const SYM_QUOTE As Char = Chr(34)
    Public Const SYM_COMMA As Char = Chr(44)

    Public Const ASTER_1 As [String] = "*"
    Public Const COLON_1 As [String] = ":"
    Public Const COLON_RND_R As [String] = ":)"

    Public Const SYM_SLASH As Char = "/"
    Public Const B_S As Char = "\"
    Public Const U_LINE As Char = "_"
    Public Const QUEST_1 As Char = "?"
    Public Const S1_SLASH_S1 As [String] = " / "

    Public Const B_P As String = "MiviRio"
    Public Const BP_S1 As String = "MiviRio "
    Public Const BP_TXT As String = B_P & ".txt"

    Public Const V_LINE As Char = "|"

    Public Const SYM_C As [String] = "C"
    Public Const SYM_E As [String] = "E"
    Public Const SYM_F As [String] = "F"
    Public Const SYM_N As [String] = "N"
    Public Const SYM_Q As [String] = "Q"
    Public Const SYM_R As [String] = "R"
    Public Const SYM_W As [String] = "W"

    ' Показывать содержимое всех вложенных папок
    Public Const FOR_ALL_SUBFOLDERS As [String] = " /T "
    '   Цифровые символы (семерки)
    Public Const SYM_0 As [String] = "0"
    Public Const SYM_1 As [String] = "1"
    Public Const SYM_2 As [String] = "2"
    Public Const SYM_3 As [String] = "3"
    Public Const SYM_4 As [String] = "4"
    Public Const SYM_5 As [String] = "5"
    Public Const SYM_6 As [String] = "6"
    Public Const SYM_7 As [String] = "7"
    '   Максимальное количество пользователей
    '   в Правах доступа в файл/папку
    Public Const MAX_USERS As Integer = 1000
    '   Максимальное количество папок
    Public Const MAX_FOLDS As Integer = 1000000
    '   Максимальное количество файлов
    Public Const MAX_FILES As Integer = 1000000
    '   Максимальное количество прав у одного пользователя в Правах доступа в файл/папку
    Public Const MAX_PERMS As Integer = 40

    ' Цвет Элементов Окна
    Public Const WIN_TEXT As String = "WindowText"
    Public Const MS_SANS_SERIF As String = "Microsoft Sans Serif"

    Public Const SETTS As String = "Settings"
    Public Const AWAY_REFRESH As String = "AwayRefresh"
    Public Const SHOW_GRID As String = "ShowGrid"

    Private Const KEY_BP As String = "MiviRio"
    Private Const KEY_COMMAND As String = "Command"

    Private Const KEY_FOLDER_SHELL As String = "Folder\shell"
    ''' <summary>
    ''' Full path under HKEY_CLASSES_ROOT of the folder context-menu entry that the three
    ''' context-menu routines add, check and delete.
    ''' </summary>
    Private Const KEY_FOLDER_SHELL_BP As String = "Folder\shell\" & KEY_BP

    Private Const MENU_BP As String = "БрагинПравдос..."
#End Region

    Private Const MAX_PATH As Integer = 260
    Private Const INVALID_HANDLE_VALUE As Integer = -1

    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_DISPLAYNAME As Integer = &H200
    Private Const SHGFI_TYPENAME As Integer = &H400
    Private Const SHGFI_ATTRIBUTES As Integer = &H800
    Private Const SHGFI_ICONLOCATION As Integer = &H1000
    Private Const SHGFI_EXETYPE As Integer = &H2000
    Private Const SHGFI_SYSICONINDEX As Integer = &H4000
    Private Const SHGFI_LINKOVERLAY As Integer = &H8000
    Private Const SHGFI_SELECTED As Integer = &H10000
    Private Const SHGFI_LARGEICON As Integer = &H0
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_OPENICON As Integer = &H2
    Private Const SHGFI_SHELLICONSIZE As Integer = &H4
    Private Const SHGFI_PIDL As Integer = &H8
    Private Const SHGFI_USEFILEATTRIBUTES As Integer = &H10

    Public Const IGNORE_CASE As StringComparison = StringComparison.CurrentCultureIgnoreCase


    Private Const PARAM_UNINSTALL As String = "/Uninstall"
    Private Const PARAM_INSTALL As String = "/Install"

    Private Const BP_INI As String = B_P & ".ini"

    ''' <summary>
    ''' Installer keys searched by Main: this one under HKEY_CLASSES_ROOT, then USER_INST_ASSE under
    ''' HKEY_CURRENT_USER.
    ''' </summary>
    Private Const ROOT_INST_ASSE As String = "Installer\Assemblies"
    Private Const USER_INST_ASSE As String = "Software\Microsoft\Installer\Assemblies"

    ''' <summary>
    ''' Appended to the quoted executable path so the shell passes the clicked folder as the first
    ''' argument, which Main later picks up as gsCmdArg.
    ''' </summary>
    Private Const S_PROC_1 As String = " %1"

    Public Const ERROR_BAD_FORMAT As Integer = 9
    Public Const ERROR_FILE_NOT_FOUND As Integer = 2
    Public Const ERROR_PATH_NOT_FOUND As Integer = 3

    Public Const SW_SHOWNORMAL As Integer = 1

    Private Const SEE_MASK_INVOKEIDLIST As Integer = &HC
    Private Const SEE_MASK_NOCLOSEPROCESS As Integer = &H40
    Private Const SEE_MASK_FLAG_NO_UI As Integer = &H400

    Public Sub Main()
        gsAppName = Application.ProductName
        gsAppPath = Application.ExecutablePath
        gsAppDir = Application.StartupPath
        Dim sAppVer As [String] = Application.ProductVersion
        Dim aVer As [String]() = sAppVer.Split(New Char() {"."c})
        ' 1.0.0000 --> 1.0
        If aVer(1).Length = 1 Then
            aVer(1) = "0" & aVer(1)
        End If
        gsAppVer = aVer(0) & "." & aVer(1)
        gffnMiviRio = Path.Combine(gsAppDir, BP_TXT)
        gsFileINI = Path.Combine(gsAppDir, BP_INI)

        ' An existing INI file always wins. Without it, registry mode is chosen only if the
        ' executable is found as an installed path under either installer key; a copy never
        ' installed falls back to INI mode.
        gbIni = FileExists(gsFileINI)
        If gbIni = False Then
            'HKLM
            Dim oKeyReg As Microsoft.Win32.RegistryKey = _
            Registry.ClassesRoot.OpenSubKey(ROOT_INST_ASSE, False)      ' Только для чтения

            If PravdosIsInstall(oKeyReg) = False Then
                'HKCU
                oKeyReg = Registry.CurrentUser.OpenSubKey(USER_INST_ASSE, False)    ' Только для чтения
                If PravdosIsInstall(oKeyReg) = False Then
                    gbIni = True
                End If
            End If
        End If

        ' A quoted executable path ends at the first quote followed by a space; without quotes the
        ' argument starts after the first space. Example: "C:\A B\MiviRio.exe" D:\Data gives
        ' gsCmdArg = D:\Data. Blanks and enclosing quotes are trimmed, and with no argument gsCmdArg
        ' stays empty.
        Dim sCmdLine As String = Environment.CommandLine
        ' One quote?
        If sCmdLine Like """*?*"" *?*" Then
            Dim iPos As Integer = sCmdLine.IndexOf(""" ")
            gsCmdArg = sCmdLine.Substring(iPos + 2).Trim.Trim(""""c)
        ElseIf sCmdLine Like "[!""]* *?*" Then
            Dim iPos As Integer = sCmdLine.IndexOf(S1)
            gsCmdArg = sCmdLine.Substring(iPos + 1).Trim.Trim(""""c)
        End If
        ' The switch is found anywhere after the first character of the whole command line,
        ' ignoring case, so it need not be the first argument.
        If sCmdLine.IndexOf(PARAM_UNINSTALL, StringComparison.CurrentCultureIgnoreCase) > 0 Then
            ' Удаление ключей и подключей HKCU\Settings которые начинаются с MiviRio
            Try
                ' DeleteSetting with only the application name removes every section saved for
                ' gsAppName. An exception, for instance when nothing was saved, is ignored so the
                ' menu entry is still removed.
                DeleteSetting(gsAppName, Nothing, Nothing)
            Catch ex As Exception
            End Try

            DeletePravdosFromContextMenu()
        Else
            ' gbAdmin is set before the form opens so the form already sees the result. ShowDialog
            ' blocks, and Main ends when the form closes.
            gbAdmin = IsAdmin()
            frmMain.ShowDialog()
        End If
    End Sub
    '   Поиск папки MiviRio
    '   If oKeyReg = "Installer\Assemblies" then
    '   или
    '   oKeyReg = "Software\Microsoft\Installer\Assemblies"
    '   C:\Program Files\MiviRio\MiviRio.exe %1
    Public Function PravdosIsInstall(ByVal oKeyReg As Microsoft.Win32.RegistryKey) As Boolean
        ' Installer subkey names hold paths with '|' in place of '\', so the executable path is
        ' converted and both sides are compared in upper case: "C:\Tools\MiviRio.exe" matches
        ' "C:|TOOLS|MIVIRIO.EXE".
        Dim sFull As String = gsAppPath.Replace(B_S, V_LINE).ToUpper
        ' A missing key gives False. Otherwise each subkey name is compared in upper case, and the
        ' first match returns True.
        If oKeyReg Is Nothing Then
            Return False
        End If
        Dim aSubKeys As [String]() = oKeyReg.GetSubKeyNames
        If aSubKeys.Length > 0 Then
            For i As Integer = 0 To aSubKeys.GetUpperBound(0)
                If aSubKeys(i).ToUpper.Equals(sFull) Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    '   Иконка папки или файла
    Public Function GetIconHandle(ByRef ffn As String) As Integer
        Dim FI As SHFILEINFO
        FI = New SHFILEINFO()
        ' SHGFI_ICON plus SHGFI_SMALLICON asks for a small icon handle in FI.hIcon; since FI
        ' starts zeroed, a failed call returns 0. The caller must release a non-zero handle with
        ' DestroyIcon.
        SHGetFileInfo(ffn, 0, FI, Len(FI), SHGFI_ICON + SHGFI_SMALLICON)
        Return FI.hIcon
    End Function

    Public Function DeletePravdosFromContextMenu() As Boolean
        Try
            ' Removes the whole entry including its command subkey. A missing key or lacking
            ' rights raises an exception that is ignored, and the recheck below decides the
            ' result.
            Registry.ClassesRoot.DeleteSubKeyTree(KEY_FOLDER_SHELL_BP)
        Catch ex As Exception
        End Try
        ' True means no entry naming this executable remains; since the check compares the exact
        ' command, a surviving entry for another path also gives True.
        Return Not IsRunPravdosFromContextMenu()
    End Function

    Public Function IsRunPravdosFromContextMenu() As Boolean
        '       Проверка наличия пункта контекстного меню БрагинПравдос...
        Dim sCommand As String = """" & gsAppPath & """" & S_PROC_1
        Dim sReturnedCommand As String
        Dim oKeyReg As Microsoft.Win32.RegistryKey

        ' The entry counts only if both default values match exactly: the menu text, and this
        ' executable's path in quotes followed by " %1". A copy run from another folder gets False.
        oKeyReg = Registry.ClassesRoot.OpenSubKey(KEY_FOLDER_SHELL_BP, False)
        If oKeyReg Is Nothing Then
            Return False
        End If
        '       Проверка наличия значения "БрагинПравдос..."
        sReturnedCommand = oKeyReg.GetValue(NS)
        If MENU_BP.Equals(sReturnedCommand) = False Then
            Return False
        End If

        oKeyReg = oKeyReg.OpenSubKey(KEY_COMMAND, False)
        If oKeyReg Is Nothing Then
            Return False
        End If
        '       Проверка наличия значения "C:\Teldenex\Soft\MiviRio.exe" %1
        sReturnedCommand = oKeyReg.GetValue(NS)
        If sCommand.Equals(sReturnedCommand) = False Then
            Return False
        End If

        oKeyReg = Nothing

        Return True
    End Function
    '       Добавление в контекстное меню папок пункта меню
    '           HKEY_CLASSES_ROOT
    '               Folder
    '                   shell
    '                       MiviRio
    '                           (Default) = "БрагинПравдос..."
    '                           command
    '                               (Default) = "C:\Teldenex\Soft\MiviRio.exe" %1
    Public Function AddPravdosToContextMenu() As Boolean
        Dim oKeyReg As Microsoft.Win32.RegistryKey
        Dim oKeyRegShell As Microsoft.Win32.RegistryKey
        Dim oKeyRegKeyBP As Microsoft.Win32.RegistryKey
        Dim sCommand As String = """" & gsAppPath & """" & S_PROC_1

        ' Opened writable, which needs rights to HKEY_CLASSES_ROOT; Nothing here means
        ' Folder\shell does not exist and nothing is written.
        oKeyRegShell = Registry.ClassesRoot.OpenSubKey(KEY_FOLDER_SHELL, True)
        If oKeyRegShell Is Nothing Then
            Return False
        End If
        oKeyRegKeyBP = oKeyRegShell.OpenSubKey(KEY_BP, True)
        If oKeyRegKeyBP IsNot Nothing Then
            ' Any old entry, for instance one naming a different executable path, is removed first
            ' so the new command replaces it instead of being merged.
            oKeyRegShell.DeleteSubKeyTree(KEY_BP)
        End If
        ' Reopening confirms the delete took effect; if the key is still there, the function stops
        ' with False.
        oKeyRegKeyBP = oKeyRegShell.OpenSubKey(KEY_BP, True)
        If oKeyRegKeyBP IsNot Nothing Then
            '       Уже существует. Выход
            Return False
        End If

        oKeyRegKeyBP = oKeyRegShell.CreateSubKey(KEY_BP)
        If oKeyRegKeyBP Is Nothing Then
            Return False
        End If
        ' Each value is read back after writing, and any mismatch returns False. A False return
        ' after this point can leave a partly written entry behind.
        oKeyRegKeyBP.SetValue(NS, MENU_BP)
        If oKeyRegKeyBP.GetValue(NS).Equals(MENU_BP) = False Then
            Return False
        End If

        oKeyReg = oKeyRegKeyBP.CreateSubKey(KEY_COMMAND)
        If oKeyReg Is Nothing Then
            Return False
        End If
        ' sCommand is built exactly as in IsRunPravdosFromContextMenu, so after success that
        ' function returns True for this executable.
        oKeyReg.SetValue(NS, sCommand)
        If oKeyReg.GetValue(NS).Equals(sCommand) = False Then
            Return False
        End If

        oKeyReg.Close()
        oKeyRegKeyBP.Close()
        oKeyRegShell.Close()

        Return True
    End Function

    Public Sub ShowProps(ByVal pt As String, ByVal OwnerhWnd As Integer)
        Dim SEI As SHELLEXECUTEINFO

        SEI.cbSize = Len(SEI)
        ' INVOKEIDLIST lets the "properties" verb open the shell Properties dialog for pt, and
        ' FLAG_NO_UI suppresses error boxes. The return value of ShellExecuteEX is not passed back
        ' to the caller.
        SEI.fMask = SEE_MASK_INVOKEIDLIST + SEE_MASK_NOCLOSEPROCESS + SEE_MASK_FLAG_NO_UI
        SEI.hwnd = OwnerhWnd
        SEI.lpVerb = "properties"
        SEI.lpFile = pt
        'params ...
        SEI.lpParameters = vbNullChar
        'working dir...
        SEI.lpDirectory = vbNullChar
        SEI.nShow = 0
        'ignored members
        SEI.hInstApp = 0
        SEI.lpIDList = 0

        ShellExecuteEX(SEI)

    End Sub

    ' Показ сообщения об ошибках
    Public Sub MsgExcl(ByVal sText As String)
        ' The caption is MIVIRIO, a space and gsAppVer, for example MIVIRIO & " 1.05".
        Dim sbCaption As New StringBuilder(MIVIRIO)
        sbCaption.Append(S1).Append(gsAppVer)
        System.Windows.Forms.MessageBox.Show(sText, sbCaption.ToString, _
            System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
    End Sub

    Public Sub StatusMessage(Optional ByVal lblStatus As System.Windows.Forms.ToolStripStatusLabel = Nothing, _
        Optional ByVal sMessage As String = NS)
        ' With no label nothing happens; with a label and no message, the label is cleared.
        ' Refreshing the status strip repaints it at once, even while a long task keeps the
        ' message loop busy.
        If lblStatus IsNot Nothing Then
            lblStatus.Text = sMessage
            ' Сообщение в строке статуса
            frmMain.ssStatus.Refresh()
        End If
    End Sub
    ' Проверка права записи в папку установки
    Private Function IsAdmin() As Boolean
        Try
            ' Writes and deletes Temp.txt in the program folder; any failure means False. An
            ' existing Temp.txt there is overwritten and then deleted.
            File.WriteAllText(gsAppDir & "\Temp.txt", "")
            File.Delete(gsAppDir & "\Temp.txt")
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Takes Object so strings and arrays both work through a late-bound Length; an object without
    ''' Length raises an exception at run time. Nothing or length 0 returns True and shows sMsg if
    ''' it is not empty: ObjectIsEmpty(New String() {}, "No files") shows the message.
    ''' </summary>
    Public Function ObjectIsEmpty(ByVal sArrString As Object, Optional ByVal sMsg As String = NS) As Boolean
        If sArrString Is Nothing Then
            If sMsg.Length > 0 Then
                MsgExcl(sMsg)
            End If
            Return True
        End If
        If sArrString.Length = 0 Then
            If sMsg.Length > 0 Then
                MsgExcl(sMsg)
            End If
            Return True
        End If
        Return False
    End Function

End Module
