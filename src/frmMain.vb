' Declares the controls, constants, state fields and two native calls used by a Windows Forms main
' window. Control fields are declared WithEvents so that handler methods can bind to them through
' Handles clauses. The constants fall into groups: Russian user-facing messages, image keys built
' from a family prefix and a one-letter code, paired Russian and English account names, list view
' column indices and colour names. A few mutable fields hold run-time state such as the top
' folder, file-mode flags, the image list and a cached array of list view items.
Option Strict On
Option Explicit On

Imports System.Security
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Требуется для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls, and WithEvents
    ''' rewires Handles-bound handlers automatically whenever a field is assigned a new control.
    ''' </summary>
    Friend WithEvents btnFoldFP As System.Windows.Forms.Button
    Friend WithEvents btnFoldEP As System.Windows.Forms.Button
    Friend WithEvents btnFoldNP As System.Windows.Forms.Button
    Friend WithEvents btnFoldRP As System.Windows.Forms.Button
    Friend WithEvents btnFoldWP As System.Windows.Forms.Button
    Friend WithEvents btnFoldCP As System.Windows.Forms.Button
    Friend WithEvents btnFoldC As System.Windows.Forms.Button
    Friend WithEvents mnuViewAccessRightByMiviRio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCmd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCmdCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlpFilePerm As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnFileF As System.Windows.Forms.Button
    Friend WithEvents btnFileE As System.Windows.Forms.Button
    Friend WithEvents btnFileN As System.Windows.Forms.Button
    Friend WithEvents btnFileR As System.Windows.Forms.Button
    Friend WithEvents btnFileW As System.Windows.Forms.Button
    Friend WithEvents btnFileC As System.Windows.Forms.Button
    Friend WithEvents colDepa0 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtDepartment As System.Windows.Forms.TextBox
    Friend WithEvents lblDepartment As System.Windows.Forms.Label
    Friend WithEvents lblFamily As System.Windows.Forms.Label
    Friend WithEvents txtFamily As System.Windows.Forms.TextBox
    Friend WithEvents txtRDN As System.Windows.Forms.TextBox
    Friend WithEvents lblRDN As System.Windows.Forms.Label
    Friend WithEvents mnuCmdReadMiviRio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCmdSepa As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtSubfolders As System.Windows.Forms.TextBox
    Friend WithEvents colTele0 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblTelephone As System.Windows.Forms.Label
    Friend WithEvents txtTelephone As System.Windows.Forms.TextBox
    Friend WithEvents tcRDN As System.Windows.Forms.TabControl
    Friend WithEvents tabRdn0 As System.Windows.Forms.TabPage
    Friend WithEvents tabRdn1 As System.Windows.Forms.TabPage
    Friend WithEvents lvRdn1 As System.Windows.Forms.ListView
    Friend WithEvents colFami1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDepa1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTele1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuShowUsersAttr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkModeFiles As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnlyFoldsAI As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The doubled quotes embed literal quote marks, so the user sees the button caption quoted
    ''' inside the sentence.
    ''' </summary>
    Const CHECK_SUBFOLDS As String = "Отметьте папки для поиска прав доступа и нажмите на кнопку ""Обновить"""
    ''' <summary>
    ''' Starts with a "*" wildcard followed by a backslash-separated name, so it is a pattern to
    ''' match against and not a literal path.
    ''' </summary>
    Const MSK_RAZRABOTKA As String = "*\РАЗРАБОТКА"
    Const TOP_FOLD As Integer = 0
    Const INSERT_RDN As String = "Для добавления вставьте имя группы или логин пользоателя"

    Const ICON_USER As String = "user"
    Const ICON_USER_PLUS As String = "user_plus"
    Const ICON_GROUP As String = "group"
    Const ICON_PERM_FOLDS As String = "perm_folders"
    Const ICON_PERM_FILES As String = "perm_files"
    Const ICON_PERM_GROUP As String = "perm_group"
    Const ICON_PERM_USER As String = "perm_user"

    ''' <summary>
    ''' Each _R/_E pair gives the Russian and the English spelling of the same built-in Windows
    ''' account; for example, ALL_R and ALL_E both name Everyone. All are upper case, so any
    ''' comparison against them needs upper-cased input or a case-insensitive compare.
    ''' </summary>
    Const ALL_R As String = "ВСЕ"
    Const ALL_E As String = "EVERYONE"
    Const ADMINS_R As String = "АДМИНИСТРАТОРЫ"
    Const ADMINS_E As String = "ADMINISTRATORS"
    Const OWNER_R As String = "СОЗДАТЕЛЬ-ВЛАДЕЛЕЦ"
    Const OWNER_E As String = "CREATOR OWNER"
    Const USERS_R As String = "ПОЛЬЗОВАТЕЛИ"
    Const USERS_E As String = "USERS"
    Const POWER_USERS_R As String = "ОПЫТНЫЕ ПОЛЬЗОВАТЕЛИ"
    Const POWER_USERS_E As String = "POWER USERS"
    Const GUESTS_R As String = "ГОСТИ"
    Const GUESTS_E As String = "GUESTS"
    Const GUEST_R As String = "ГОСТЬ"
    Const GUEST_E As String = "GUEST"
    Const RDN_EXIST_IN_PERM_LIST As String = "Имя присутствует в списке с правми доступа"
    Const RDN_EXIST_IN_THIS_LIST As String = "Имя присутствует в этом списке"

    ''' <summary>
    ''' ListView subitem indices; index 0 is the item's own Text, so LV_ITEM_FAMI addresses the main
    ''' column and the others address SubItems in column order.
    ''' </summary>
    Const LV_ITEM_FAMI As Integer = 0
    Const LV_ITEM_DEPA As Integer = 1
    Const LV_ITEM_TELE As Integer = 2
    Const LV_ITEM_FOLD As Integer = 3

    ''' <summary>
    ''' These are KnownColor names held as text; the letters F, C, W, R, N and E match the letters
    ''' in the FILE_, FOLD_ and PERM_ keys and in the btnFile buttons.
    ''' </summary>
    Const COLOR_F As String = "Purple"
    Const COLOR_C As String = "LimeGreen"
    Const COLOR_W As String = "DodgerBlue"
    Const COLOR_R As String = "Orange"
    Const COLOR_N As String = "Red"
    Const COLOR_E As String = "White"

    Const DOMEN_COLON As String = "Домен: "
    Const USER_COLON As String = "Пользователь программы: "
    Const ADMIN_COLON As String = "Администратор программы: "
    Const PATH_NOT_FOUND As String = "Путь не найден"
    Const BREAK_BY_USER As String = "Превано пользователем"

    Const MAX_LAST_DIR As Integer = 43
    ' Строк в раскрывающемся списке последних папок
    Const COMBO_FOLD_LEN As Integer = 15

    Const MAX_MASK_FOLDER As Integer = 38

    Const MAX_MASK_FILE As Integer = 38

    Const MAX_MASK_USER As Integer = 38

    ''' <summary>
    ''' The three "*" values are kept separate so that the user, folder and file wildcards can be
    ''' changed independently.
    ''' </summary>
    Const ALL_USERS As String = "*"
    Const ALL_FOLDS As String = "*"
    Const ALL_FILES As String = "*"

    Const COLOR_WINDOW As String = "Window"
    Const COMMA_S1 As String = ", "
    Const PPP As String = "..."
    Const FILLING_FOLDS As String = "Заполнение дерева папок..."
    Const FOLDERS_ACCESS As String = "Права доступа к папкам... "
    Const FOLDERS_DELETE As String = "Удаление папок без прав доступа..."
    ''' <summary>
    ''' Appended to a base key to form its disabled variant. For example, "perm_F" &amp; SUFF_DIS
    ''' gives "perm_F_dis", which must equal PERM_F_DIS exactly.
    ''' </summary>
    Const SUFF_DIS As String = "_dis"

    ''' <summary>
    ''' Unlike SUFF_DIS, these have no leading underscore, so the prefix must supply it: "fold_"
    ''' &amp; SUFF_EXP gives "fold_exp" (FOLD_EXP), and "fold_E_" &amp; SUFF_COLL gives
    ''' "fold_E_coll" (FOLD_E_COLL).
    ''' </summary>
    Const SUFF_EXP As String = "exp"
    Const SUFF_COLL As String = "coll"
    ''' <summary>
    ''' The file family has no E key, while the fold and perm families both have one; building a key
    ''' such as "file_" &amp; "E" therefore yields a name with no matching constant.
    ''' </summary>
    Const FILE_F As String = "file_F"
    Const FILE_C As String = "file_C"
    Const FILE_W As String = "file_W"
    Const FILE_R As String = "file_R"
    Const FILE_N As String = "file_N"
    Const FILE_Q As String = "file_Q"

    Const FOLD_F As String = "fold_F"
    Const FOLD_C As String = "fold_C"
    Const FOLD_W As String = "fold_W"
    Const FOLD_R As String = "fold_R"
    Const FOLD_N As String = "fold_N"
    Const FOLD_E As String = "fold_E"
    Const FOLD_Q As String = "fold_Q"

    Const PERM_F As String = "perm_F"
    Const PERM_C As String = "perm_C"
    Const PERM_W As String = "perm_W"
    Const PERM_R As String = "perm_R"
    Const PERM_N As String = "perm_N"
    Const PERM_E As String = "perm_E"
    Const PERM_Q As String = "perm_Q"

    ''' <summary>
    ''' All seven keys follow the suffix rule, so renaming a base key without renaming its _dis
    ''' partner breaks any key that is built at run time.
    ''' </summary>
    Const PERM_F_DIS As String = "perm_F_dis"
    Const PERM_C_DIS As String = "perm_C_dis"
    Const PERM_W_DIS As String = "perm_W_dis"
    Const PERM_R_DIS As String = "perm_R_dis"
    Const PERM_N_DIS As String = "perm_N_dis"
    Const PERM_E_DIS As String = "perm_E_dis"
    Const PERM_Q_DIS As String = "perm_Q_dis"

    Const FOLD_EXP As String = "fold_exp"
    Const FOLD_COLL As String = "fold_coll"

    Const FOLD_E_EXP As String = "fold_E_exp"
    Const FOLD_E_COLL As String = "fold_E_coll"

    ''' <summary>
    ''' Three consecutive slot indices, 0 to 2; they must stay distinct, or two names would read and
    ''' write the same slot.
    ''' </summary>
    Const I_FFN As Integer = 0
    Const I_FDN As Integer = 1
    Const I_NAME As Integer = 2

    ''' <summary>
    ''' The ampersand marks the access key and is not displayed; the user activates the control with
    ''' Alt plus the letter that follows it.
    ''' </summary>
    Const TEXT_STOP As String = "&Стоп"
    Const TEXT_REFRESH As String = "F5 О&бновить"

    Dim msWindowSize As String

    ' Заголовки подэлементов списков групп/пользователей и файлов
    Dim msHeadFamR As String = "Группа или пользователь"
    Dim msHeadDepaR As String = "Подразделение"
    Dim msHeadTeleR As String = "Тлф"
    Dim msHeadFamU As String = "Группа или пользователь"
    Dim msHeadDepaU As String = "Подразделение"
    ''' <summary>
    ''' These headers are instance fields, not constants, so they can be replaced at run time before
    ''' the columns are built.
    ''' </summary>
    Dim msHeadName As String = "Имя"
    Dim msHeadSize As String = "Размер"
    Dim msHeadDateM As String = "Изменен"

    Dim msTopDir As String
    Dim mbFilesAll As Boolean
    Dim mbFilesPerm As Boolean
    Dim milIcon As ImageList

    ''' <summary>
    ''' The array stays Nothing until it is ReDim'd or assigned, so indexing it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Dim mlvItem() As ListViewItem
    ''' <summary>
    ''' Boolean fields start as False, so this flag is off until code explicitly sets it.
    ''' </summary>
    Dim mbNotComboChanged As Boolean

    Dim mbRefresh As Boolean
    ' Loading until frmMain_Load ends, so events raised while the form is built are not handled.
    Dim mbLoad As Boolean = True

    Const NO_CHECKED_NAMES As String = "Нет отмеченных имен"

    ''' <summary>
    ''' LockWindowUpdate disables drawing in the given window; passing 0 unlocks it, and Windows
    ''' allows only one window to be locked at a time.
    ''' </summary>
    Private Declare Ansi Function LockWindowUpdate Lib "user32" (ByVal hwndLock As Integer) As Integer
    ''' <summary>
    ''' Sleep blocks the calling thread for the given number of milliseconds; if that is the UI
    ''' thread, the form stops repainting and responding for the whole delay.
    ''' </summary>
    Private Declare Ansi Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
End Class
