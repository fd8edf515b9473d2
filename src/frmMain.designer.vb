Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ilIcon = New System.Windows.Forms.ImageList(Me.components)
        Me.ssStatus = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSelect = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSepa = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewMode = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewModeFiles = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewModeUsers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewSepa2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuViewUsers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowUsersAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowUsersPerm = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowUsersAttr = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewSepa3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuShowFolders = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowFoldersAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowFoldersPerm = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuShowFiles = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowFilesPermOrAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowFilesAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowFilesPerm = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowFilesFrom = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowFilesFromCurDir = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowFilesFromAllSubDir = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewSepa = New System.Windows.Forms.ToolStripSeparator
        Me.mnuViewRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuViewAccessRightByMiviRio = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCmd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCmdReadMiviRio = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCmdSepa = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCmdCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpt = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpMan = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpSepa = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.fbdDir = New System.Windows.Forms.FolderBrowserDialog
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.tvFolds = New System.Windows.Forms.TreeView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblFoldersCount = New System.Windows.Forms.Label
        Me.lblFilesCount = New System.Windows.Forms.Label
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.chkOnlyFoldsAI = New System.Windows.Forms.CheckBox
        Me.txtSubfolders = New System.Windows.Forms.TextBox
        Me.btnLastDirDel = New System.Windows.Forms.Button
        Me.lblTopFolder = New System.Windows.Forms.Label
        Me.gbMode = New System.Windows.Forms.GroupBox
        Me.chkModeFiles = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.picFileOrUsr = New System.Windows.Forms.PictureBox
        Me.picFldOrGrp = New System.Windows.Forms.PictureBox
        Me.rbModeFoldsAndFiles = New System.Windows.Forms.RadioButton
        Me.rbGroupsAndUsers = New System.Windows.Forms.RadioButton
        Me.cboLastDir = New System.Windows.Forms.ComboBox
        Me.lblPath = New System.Windows.Forms.Label
        Me.btnSelectDir = New System.Windows.Forms.Button
        Me.SplitMain = New System.Windows.Forms.SplitContainer
        Me.SplitRdnAndFolder = New System.Windows.Forms.SplitContainer
        Me.lblRdnsCount = New System.Windows.Forms.Label
        Me.tcRDN = New System.Windows.Forms.TabControl
        Me.tabRdn0 = New System.Windows.Forms.TabPage
        Me.lvRdn0 = New System.Windows.Forms.ListView
        Me.colFami0 = New System.Windows.Forms.ColumnHeader("(none)")
        Me.colDepa0 = New System.Windows.Forms.ColumnHeader
        Me.colTele0 = New System.Windows.Forms.ColumnHeader
        Me.colFold0 = New System.Windows.Forms.ColumnHeader
        Me.tabRdn1 = New System.Windows.Forms.TabPage
        Me.lvRdn1 = New System.Windows.Forms.ListView
        Me.colFami1 = New System.Windows.Forms.ColumnHeader
        Me.colDepa1 = New System.Windows.Forms.ColumnHeader
        Me.colTele1 = New System.Windows.Forms.ColumnHeader
        Me.txtRDN = New System.Windows.Forms.TextBox
        Me.lblRDN = New System.Windows.Forms.Label
        Me.txtDepartment = New System.Windows.Forms.TextBox
        Me.lblDepartment = New System.Windows.Forms.Label
        Me.lblTelephone = New System.Windows.Forms.Label
        Me.txtTelephone = New System.Windows.Forms.TextBox
        Me.txtFamily = New System.Windows.Forms.TextBox
        Me.lblFamily = New System.Windows.Forms.Label
        Me.lvFiles = New System.Windows.Forms.ListView
        Me.colPerm = New System.Windows.Forms.ColumnHeader("(none)")
        Me.colName = New System.Windows.Forms.ColumnHeader("(none)")
        Me.colType = New System.Windows.Forms.ColumnHeader("(none)")
        Me.SplitTop = New System.Windows.Forms.SplitContainer
        Me.SplitTopRdnFolder = New System.Windows.Forms.SplitContainer
        Me.pnShowUsersPermOrAll = New System.Windows.Forms.Panel
        Me.rbShowUsersPerm = New System.Windows.Forms.RadioButton
        Me.rbShowUsersAll = New System.Windows.Forms.RadioButton
        Me.cboMaskUser = New System.Windows.Forms.ComboBox
        Me.txtRdns = New System.Windows.Forms.TextBox
        Me.tlpFoldPerm = New System.Windows.Forms.TableLayoutPanel
        Me.btnFoldFP = New System.Windows.Forms.Button
        Me.btnFoldEP = New System.Windows.Forms.Button
        Me.btnFoldE = New System.Windows.Forms.Button
        Me.btnFoldNP = New System.Windows.Forms.Button
        Me.btnFoldN = New System.Windows.Forms.Button
        Me.btnFoldRP = New System.Windows.Forms.Button
        Me.btnFoldR = New System.Windows.Forms.Button
        Me.btnFoldWP = New System.Windows.Forms.Button
        Me.btnFoldW = New System.Windows.Forms.Button
        Me.btnFoldCP = New System.Windows.Forms.Button
        Me.btnFoldC = New System.Windows.Forms.Button
        Me.btnFoldF = New System.Windows.Forms.Button
        Me.pnShowFoldersPermOrAll = New System.Windows.Forms.Panel
        Me.rbShowFoldersPerm = New System.Windows.Forms.RadioButton
        Me.rbShowFoldersAll = New System.Windows.Forms.RadioButton
        Me.cboMaskFolder = New System.Windows.Forms.ComboBox
        Me.txtFolder = New System.Windows.Forms.TextBox
        Me.tlpFilePerm = New System.Windows.Forms.TableLayoutPanel
        Me.btnFileE = New System.Windows.Forms.Button
        Me.btnFileN = New System.Windows.Forms.Button
        Me.btnFileR = New System.Windows.Forms.Button
        Me.btnFileW = New System.Windows.Forms.Button
        Me.btnFileC = New System.Windows.Forms.Button
        Me.btnFileF = New System.Windows.Forms.Button
        Me.cboMaskFile = New System.Windows.Forms.ComboBox
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.pnShowFilesDirOrAll = New System.Windows.Forms.Panel
        Me.rbCurDir = New System.Windows.Forms.RadioButton
        Me.rbAllSubDir = New System.Windows.Forms.RadioButton
        Me.chkShowFiles = New System.Windows.Forms.CheckBox
        Me.pnShowFilesPermOrAll = New System.Windows.Forms.Panel
        Me.rbShowFilesPerm = New System.Windows.Forms.RadioButton
        Me.rbShowFilesAll = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ssStatus.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.gbMode.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.picFileOrUsr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFldOrGrp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitMain.Panel1.SuspendLayout()
        Me.SplitMain.Panel2.SuspendLayout()
        Me.SplitMain.SuspendLayout()
        Me.SplitRdnAndFolder.Panel1.SuspendLayout()
        Me.SplitRdnAndFolder.Panel2.SuspendLayout()
        Me.SplitRdnAndFolder.SuspendLayout()
        Me.tcRDN.SuspendLayout()
        Me.tabRdn0.SuspendLayout()
        Me.tabRdn1.SuspendLayout()
        Me.SplitTop.Panel1.SuspendLayout()
        Me.SplitTop.Panel2.SuspendLayout()
        Me.SplitTop.SuspendLayout()
        Me.SplitTopRdnFolder.Panel1.SuspendLayout()
        Me.SplitTopRdnFolder.Panel2.SuspendLayout()
        Me.SplitTopRdnFolder.SuspendLayout()
        Me.pnShowUsersPermOrAll.SuspendLayout()
        Me.tlpFoldPerm.SuspendLayout()
        Me.pnShowFoldersPermOrAll.SuspendLayout()
        Me.tlpFilePerm.SuspendLayout()
        Me.pnShowFilesDirOrAll.SuspendLayout()
        Me.pnShowFilesPermOrAll.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ilIcon
        '
        Me.ilIcon.ImageStream = CType(resources.GetObject("ilIcon.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilIcon.TransparentColor = System.Drawing.Color.Transparent
        Me.ilIcon.Images.SetKeyName(0, FOLD_COLL)
        Me.ilIcon.Images.SetKeyName(1, FOLD_EXP)
        Me.ilIcon.Images.SetKeyName(2, ICON_GROUP)
        Me.ilIcon.Images.SetKeyName(3, "group_dis")
        Me.ilIcon.Images.SetKeyName(4, ICON_USER)
        Me.ilIcon.Images.SetKeyName(5, "user_dis")
        Me.ilIcon.Images.SetKeyName(6, ICON_USER_PLUS)
        Me.ilIcon.Images.SetKeyName(7, "folders")
        Me.ilIcon.Images.SetKeyName(8, "break")
        Me.ilIcon.Images.SetKeyName(9, "refresh")
        Me.ilIcon.Images.SetKeyName(10, ICON_PERM_FOLDS)
        Me.ilIcon.Images.SetKeyName(11, "perm_folders_dis")
        Me.ilIcon.Images.SetKeyName(12, ICON_PERM_FILES)
        Me.ilIcon.Images.SetKeyName(13, "perm_files_dis")
        Me.ilIcon.Images.SetKeyName(14, ICON_PERM_GROUP)
        Me.ilIcon.Images.SetKeyName(15, ICON_PERM_USER)
        Me.ilIcon.Images.SetKeyName(16, FILE_F)
        Me.ilIcon.Images.SetKeyName(17, FILE_C)
        Me.ilIcon.Images.SetKeyName(18, FILE_W)
        Me.ilIcon.Images.SetKeyName(19, FILE_R)
        Me.ilIcon.Images.SetKeyName(20, FILE_N)
        Me.ilIcon.Images.SetKeyName(21, FILE_E)
        Me.ilIcon.Images.SetKeyName(22, ICON_NO_EXT)
        Me.ilIcon.Images.SetKeyName(23, ICON_NOT_FOUND)
        Me.ilIcon.Images.SetKeyName(24, "group_C")
        Me.ilIcon.Images.SetKeyName(25, "group_E")
        Me.ilIcon.Images.SetKeyName(26, "group_F")
        Me.ilIcon.Images.SetKeyName(27, "group_N")
        Me.ilIcon.Images.SetKeyName(28, "group_R")
        Me.ilIcon.Images.SetKeyName(29, "group_W")
        Me.ilIcon.Images.SetKeyName(30, "user_C")
        Me.ilIcon.Images.SetKeyName(31, "user_E")
        Me.ilIcon.Images.SetKeyName(32, "user_F")
        Me.ilIcon.Images.SetKeyName(33, "user_N")
        Me.ilIcon.Images.SetKeyName(34, "user_R")
        Me.ilIcon.Images.SetKeyName(35, "user_W")
        Me.ilIcon.Images.SetKeyName(36, "fold_C_coll")
        Me.ilIcon.Images.SetKeyName(37, "fold_C_exp")
        Me.ilIcon.Images.SetKeyName(38, FOLD_E_COLL)
        Me.ilIcon.Images.SetKeyName(39, FOLD_E_EXP)
        Me.ilIcon.Images.SetKeyName(40, "fold_F_coll")
        Me.ilIcon.Images.SetKeyName(41, "fold_F_exp")
        Me.ilIcon.Images.SetKeyName(42, "fold_N_coll")
        Me.ilIcon.Images.SetKeyName(MAX_LAST_DIR, "fold_N_exp")
        Me.ilIcon.Images.SetKeyName(44, "fold_R_coll")
        Me.ilIcon.Images.SetKeyName(45, "fold_R_exp")
        Me.ilIcon.Images.SetKeyName(46, "fold_W_coll")
        Me.ilIcon.Images.SetKeyName(47, "fold_W_exp")
        '
        'ssStatus
        '
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.ToolStripStatusLabel1})
        Me.ssStatus.Location = New System.Drawing.Point(0, 671)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ssStatus.Size = New System.Drawing.Size(852, 22)
        Me.ssStatus.TabIndex = 5
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = False
        Me.lblStatus.AutoToolTip = True
        Me.lblStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(800, 17)
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuCmd, Me.mnuOpt, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(852, 24)
        Me.mnuMain.TabIndex = 2
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileSelect, Me.mnuFileSepa, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(45, 20)
        Me.mnuFile.Text = "&Файл"
        '
        'mnuFileSelect
        '
        Me.mnuFileSelect.Image = CType(resources.GetObject("mnuFileSelect.Image"), System.Drawing.Image)
        Me.mnuFileSelect.Name = "mnuFileSelect"
        Me.mnuFileSelect.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFileSelect.Size = New System.Drawing.Size(247, 22)
        Me.mnuFileSelect.Text = "&Выбор верхней папки..."
        '
        'mnuFileSepa
        '
        Me.mnuFileSepa.Name = "mnuFileSepa"
        Me.mnuFileSepa.Size = New System.Drawing.Size(244, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuFileExit.Size = New System.Drawing.Size(247, 22)
        Me.mnuFileExit.Text = "В&ыход"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewMode, Me.mnuViewSepa2, Me.mnuViewUsers, Me.mnuViewSepa3, Me.mnuShowFolders, Me.ToolStripSeparator1, Me.mnuShowFiles, Me.mnuShowFilesPermOrAll, Me.mnuShowFilesFrom, Me.mnuViewSepa, Me.mnuViewRefresh, Me.ToolStripSeparator3, Me.mnuViewAccessRightByMiviRio})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(38, 20)
        Me.mnuView.Text = "&Вид"
        '
        'mnuViewMode
        '
        Me.mnuViewMode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewModeFiles, Me.mnuViewModeUsers})
        Me.mnuViewMode.Name = "mnuViewMode"
        Me.mnuViewMode.Size = New System.Drawing.Size(390, 22)
        Me.mnuViewMode.Text = "&Показывать с правами доступа"
        '
        'mnuViewModeFiles
        '
        Me.mnuViewModeFiles.Image = CType(resources.GetObject("mnuViewModeFiles.Image"), System.Drawing.Image)
        Me.mnuViewModeFiles.Name = "mnuViewModeFiles"
        Me.mnuViewModeFiles.Size = New System.Drawing.Size(206, 22)
        Me.mnuViewModeFiles.Text = "&Папки и файлы"
        '
        'mnuViewModeUsers
        '
        Me.mnuViewModeUsers.Enabled = False
        Me.mnuViewModeUsers.Image = CType(resources.GetObject("mnuViewModeUsers.Image"), System.Drawing.Image)
        Me.mnuViewModeUsers.Name = "mnuViewModeUsers"
        Me.mnuViewModeUsers.Size = New System.Drawing.Size(206, 22)
        Me.mnuViewModeUsers.Text = "&Группы и пользователи"
        '
        'mnuViewSepa2
        '
        Me.mnuViewSepa2.Name = "mnuViewSepa2"
        Me.mnuViewSepa2.Size = New System.Drawing.Size(387, 6)
        '
        'mnuViewUsers
        '
        Me.mnuViewUsers.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowUsersAll, Me.mnuShowUsersPerm, Me.mnuShowUsersAttr})
        Me.mnuViewUsers.Image = CType(resources.GetObject("mnuViewUsers.Image"), System.Drawing.Image)
        Me.mnuViewUsers.Name = "mnuViewUsers"
        Me.mnuViewUsers.Size = New System.Drawing.Size(390, 22)
        Me.mnuViewUsers.Text = "&Группы и пользователи"
        '
        'mnuShowUsersAll
        '
        Me.mnuShowUsersAll.Image = CType(resources.GetObject("mnuShowUsersAll.Image"), System.Drawing.Image)
        Me.mnuShowUsersAll.Name = "mnuShowUsersAll"
        Me.mnuShowUsersAll.Size = New System.Drawing.Size(227, 22)
        Me.mnuShowUsersAll.Text = "&Все"
        '
        'mnuShowUsersPerm
        '
        Me.mnuShowUsersPerm.Image = CType(resources.GetObject("mnuShowUsersPerm.Image"), System.Drawing.Image)
        Me.mnuShowUsersPerm.Name = "mnuShowUsersPerm"
        Me.mnuShowUsersPerm.Size = New System.Drawing.Size(227, 22)
        Me.mnuShowUsersPerm.Text = "С &правами доступа"
        '
        'mnuShowUsersAttr
        '
        Me.mnuShowUsersAttr.CheckOnClick = True
        Me.mnuShowUsersAttr.Name = "mnuShowUsersAttr"
        Me.mnuShowUsersAttr.Size = New System.Drawing.Size(227, 22)
        Me.mnuShowUsersAttr.Text = "Показывать &атрибуты имен"
        '
        'mnuViewSepa3
        '
        Me.mnuViewSepa3.Name = "mnuViewSepa3"
        Me.mnuViewSepa3.Size = New System.Drawing.Size(387, 6)
        '
        'mnuShowFolders
        '
        Me.mnuShowFolders.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowFoldersAll, Me.mnuShowFoldersPerm})
        Me.mnuShowFolders.Image = CType(resources.GetObject("mnuShowFolders.Image"), System.Drawing.Image)
        Me.mnuShowFolders.Name = "mnuShowFolders"
        Me.mnuShowFolders.Size = New System.Drawing.Size(390, 22)
        Me.mnuShowFolders.Text = "П&апки показывать"
        '
        'mnuShowFoldersAll
        '
        Me.mnuShowFoldersAll.Image = CType(resources.GetObject("mnuShowFoldersAll.Image"), System.Drawing.Image)
        Me.mnuShowFoldersAll.Name = "mnuShowFoldersAll"
        Me.mnuShowFoldersAll.Size = New System.Drawing.Size(182, 22)
        Me.mnuShowFoldersAll.Text = "&Все"
        '
        'mnuShowFoldersPerm
        '
        Me.mnuShowFoldersPerm.Image = CType(resources.GetObject("mnuShowFoldersPerm.Image"), System.Drawing.Image)
        Me.mnuShowFoldersPerm.Name = "mnuShowFoldersPerm"
        Me.mnuShowFoldersPerm.Size = New System.Drawing.Size(182, 22)
        Me.mnuShowFoldersPerm.Text = "С &правами доступа"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(387, 6)
        '
        'mnuShowFiles
        '
        Me.mnuShowFiles.Name = "mnuShowFiles"
        Me.mnuShowFiles.Size = New System.Drawing.Size(390, 22)
        Me.mnuShowFiles.Text = "&Файлы показывать"
        '
        'mnuShowFilesPermOrAll
        '
        Me.mnuShowFilesPermOrAll.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowFilesAll, Me.mnuShowFilesPerm})
        Me.mnuShowFilesPermOrAll.Name = "mnuShowFilesPermOrAll"
        Me.mnuShowFilesPermOrAll.Size = New System.Drawing.Size(390, 22)
        Me.mnuShowFilesPermOrAll.Text = "П&оказывать файлы"
        '
        'mnuShowFilesAll
        '
        Me.mnuShowFilesAll.Image = CType(resources.GetObject("mnuShowFilesAll.Image"), System.Drawing.Image)
        Me.mnuShowFilesAll.Name = "mnuShowFilesAll"
        Me.mnuShowFilesAll.Size = New System.Drawing.Size(182, 22)
        Me.mnuShowFilesAll.Text = "&Все"
        '
        'mnuShowFilesPerm
        '
        Me.mnuShowFilesPerm.Image = CType(resources.GetObject("mnuShowFilesPerm.Image"), System.Drawing.Image)
        Me.mnuShowFilesPerm.Name = "mnuShowFilesPerm"
        Me.mnuShowFilesPerm.Size = New System.Drawing.Size(182, 22)
        Me.mnuShowFilesPerm.Text = "С &правами доступа"
        '
        'mnuShowFilesFrom
        '
        Me.mnuShowFilesFrom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowFilesFromCurDir, Me.mnuShowFilesFromAllSubDir})
        Me.mnuShowFilesFrom.Name = "mnuShowFilesFrom"
        Me.mnuShowFilesFrom.Size = New System.Drawing.Size(390, 22)
        Me.mnuShowFilesFrom.Text = "По&казывать файлы из"
        '
        'mnuShowFilesFromCurDir
        '
        Me.mnuShowFilesFromCurDir.Image = CType(resources.GetObject("mnuShowFilesFromCurDir.Image"), System.Drawing.Image)
        Me.mnuShowFilesFromCurDir.Name = "mnuShowFilesFromCurDir"
        Me.mnuShowFilesFromCurDir.Size = New System.Drawing.Size(265, 22)
        Me.mnuShowFilesFromCurDir.Text = "&Текущей папки"
        '
        'mnuShowFilesFromAllSubDir
        '
        Me.mnuShowFilesFromAllSubDir.Image = CType(resources.GetObject("mnuShowFilesFromAllSubDir.Image"), System.Drawing.Image)
        Me.mnuShowFilesFromAllSubDir.Name = "mnuShowFilesFromAllSubDir"
        Me.mnuShowFilesFromAllSubDir.Size = New System.Drawing.Size(265, 22)
        Me.mnuShowFilesFromAllSubDir.Text = "Т&екущей папки и всех ее подпапок"
        '
        'mnuViewSepa
        '
        Me.mnuViewSepa.Name = "mnuViewSepa"
        Me.mnuViewSepa.Size = New System.Drawing.Size(387, 6)
        '
        'mnuViewRefresh
        '
        Me.mnuViewRefresh.Image = CType(resources.GetObject("mnuViewRefresh.Image"), System.Drawing.Image)
        Me.mnuViewRefresh.Name = "mnuViewRefresh"
        Me.mnuViewRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuViewRefresh.Size = New System.Drawing.Size(390, 22)
        Me.mnuViewRefresh.Text = "О&бновить"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(387, 6)
        Me.ToolStripSeparator3.Visible = False
        '
        'mnuViewAccessRightByMiviRio
        '
        Me.mnuViewAccessRightByMiviRio.Name = "mnuViewAccessRightByMiviRio"
        Me.mnuViewAccessRightByMiviRio.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuViewAccessRightByMiviRio.Size = New System.Drawing.Size(390, 22)
        Me.mnuViewAccessRightByMiviRio.Text = "Назначить права доступа из 'MiviRio.txt'"
        Me.mnuViewAccessRightByMiviRio.Visible = False
        '
        'mnuCmd
        '
        Me.mnuCmd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCmdReadMiviRio, Me.mnuCmdSepa, Me.mnuCmdCopy})
        Me.mnuCmd.Name = "mnuCmd"
        Me.mnuCmd.Size = New System.Drawing.Size(65, 20)
        Me.mnuCmd.Text = "&Команды"
        '
        'mnuCmdReadMiviRio
        '
        Me.mnuCmdReadMiviRio.Image = CType(resources.GetObject("mnuCmdReadMiviRio.Image"), System.Drawing.Image)
        Me.mnuCmdReadMiviRio.Name = "mnuCmdReadMiviRio"
        Me.mnuCmdReadMiviRio.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuCmdReadMiviRio.Size = New System.Drawing.Size(362, 22)
        Me.mnuCmdReadMiviRio.Text = "Прочитать права доступа из 'JalsaraPravdos.txt'"
        '
        'mnuCmdSepa
        '
        Me.mnuCmdSepa.Name = "mnuCmdSepa"
        Me.mnuCmdSepa.Size = New System.Drawing.Size(359, 6)
        Me.mnuCmdSepa.Visible = False
        '
        'mnuCmdCopy
        '
        Me.mnuCmdCopy.Image = CType(resources.GetObject("mnuCmdCopy.Image"), System.Drawing.Image)
        Me.mnuCmdCopy.Name = "mnuCmdCopy"
        Me.mnuCmdCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCmdCopy.Size = New System.Drawing.Size(362, 22)
        Me.mnuCmdCopy.Text = "&Копировать с правами доступа..."
        Me.mnuCmdCopy.Visible = False
        '
        'mnuOpt
        '
        Me.mnuOpt.Name = "mnuOpt"
        Me.mnuOpt.Size = New System.Drawing.Size(73, 20)
        Me.mnuOpt.Text = "&Настройки"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpMan, Me.mnuHelpSepa, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(24, 20)
        Me.mnuHelp.Text = "&?"
        '
        'mnuHelpMan
        '
        Me.mnuHelpMan.Name = "mnuHelpMan"
        Me.mnuHelpMan.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHelpMan.Size = New System.Drawing.Size(270, 22)
        Me.mnuHelpMan.Text = "&Руководство по эксплуатации..."
        '
        'mnuHelpSepa
        '
        Me.mnuHelpSepa.Name = "mnuHelpSepa"
        Me.mnuHelpSepa.Size = New System.Drawing.Size(267, 6)
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(270, 22)
        Me.mnuHelpAbout.Text = "&О программе..."
        '
        'fbdDir
        '
        Me.fbdDir.Description = "cfgdgfhdfgh"
        Me.fbdDir.RootFolder = System.Environment.SpecialFolder.DesktopDirectory
        Me.fbdDir.ShowNewFolderButton = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(360, 602)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(124, 30)
        Me.btnRefresh.TabIndex = 0
        Me.btnRefresh.Text = TEXT_REFRESH
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(728, 602)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(88, 30)
        Me.btnExit.TabIndex = 1
        Me.btnExit.Text = "Alt+F4 В&ыход"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'tvFolds
        '
        Me.tvFolds.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvFolds.BackColor = System.Drawing.Color.White
        Me.tvFolds.CheckBoxes = True
        Me.tvFolds.ForeColor = System.Drawing.Color.Black
        Me.tvFolds.HideSelection = False
        Me.tvFolds.ImageKey = "fld_coll"
        Me.tvFolds.ImageList = Me.ilIcon
        Me.tvFolds.Location = New System.Drawing.Point(0, 0)
        Me.tvFolds.Name = "tvFolds"
        Me.tvFolds.SelectedImageKey = "fld_coll"
        Me.tvFolds.Size = New System.Drawing.Size(284, 368)
        Me.tvFolds.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 586)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(843, 5)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'lblFoldersCount
        '
        Me.lblFoldersCount.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFoldersCount.Location = New System.Drawing.Point(0, 371)
        Me.lblFoldersCount.Margin = New System.Windows.Forms.Padding(3)
        Me.lblFoldersCount.Name = "lblFoldersCount"
        Me.lblFoldersCount.Size = New System.Drawing.Size(284, 19)
        Me.lblFoldersCount.TabIndex = 0
        Me.lblFoldersCount.Text = "Папок — "
        Me.lblFoldersCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFilesCount
        '
        Me.lblFilesCount.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFilesCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFilesCount.Location = New System.Drawing.Point(0, 372)
        Me.lblFilesCount.Name = "lblFilesCount"
        Me.lblFilesCount.Size = New System.Drawing.Size(337, 18)
        Me.lblFilesCount.TabIndex = 0
        Me.lblFilesCount.Text = "Файлов — "
        Me.lblFilesCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTop.Controls.Add(Me.chkOnlyFoldsAI)
        Me.pnlTop.Controls.Add(Me.txtSubfolders)
        Me.pnlTop.Controls.Add(Me.btnLastDirDel)
        Me.pnlTop.Controls.Add(Me.lblTopFolder)
        Me.pnlTop.Controls.Add(Me.gbMode)
        Me.pnlTop.Controls.Add(Me.cboLastDir)
        Me.pnlTop.Controls.Add(Me.lblPath)
        Me.pnlTop.Controls.Add(Me.btnSelectDir)
        Me.pnlTop.Location = New System.Drawing.Point(5, 27)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(841, 105)
        Me.pnlTop.TabIndex = 4
        '
        'chkOnlyFoldsAI
        '
        Me.chkOnlyFoldsAI.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkOnlyFoldsAI.Image = CType(resources.GetObject("chkOnlyFoldsAI.Image"), System.Drawing.Image)
        Me.chkOnlyFoldsAI.Location = New System.Drawing.Point(483, 26)
        Me.chkOnlyFoldsAI.Name = "chkOnlyFoldsAI"
        Me.chkOnlyFoldsAI.Size = New System.Drawing.Size(23, 23)
        Me.chkOnlyFoldsAI.TabIndex = 8
        Me.ToolTip2.SetToolTip(Me.chkOnlyFoldsAI, "Только проекты Autodesk Inventor")
        Me.chkOnlyFoldsAI.UseVisualStyleBackColor = True
        '
        'txtSubfolders
        '
        Me.txtSubfolders.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubfolders.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSubfolders.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtSubfolders.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSubfolders.Location = New System.Drawing.Point(0, 54)
        Me.txtSubfolders.Multiline = True
        Me.txtSubfolders.Name = "txtSubfolders"
        Me.txtSubfolders.ReadOnly = True
        Me.txtSubfolders.Size = New System.Drawing.Size(477, 50)
        Me.txtSubfolders.TabIndex = 7
        Me.txtSubfolders.Text = "Подпапка 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Подпапка 2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Подпапка 3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Подпапка 4"
        Me.txtSubfolders.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnLastDirDel
        '
        Me.btnLastDirDel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnLastDirDel.Image = CType(resources.GetObject("btnLastDirDel.Image"), System.Drawing.Image)
        Me.btnLastDirDel.Location = New System.Drawing.Point(0, 26)
        Me.btnLastDirDel.Name = "btnLastDirDel"
        Me.btnLastDirDel.Size = New System.Drawing.Size(21, 21)
        Me.btnLastDirDel.TabIndex = 2
        Me.ToolTip2.SetToolTip(Me.btnLastDirDel, "Удалить текущий путь из выпадающего списка" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(последний путь не удаляется)")
        Me.btnLastDirDel.UseVisualStyleBackColor = True
        '
        'lblTopFolder
        '
        Me.lblTopFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblTopFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTopFolder.Location = New System.Drawing.Point(145, 6)
        Me.lblTopFolder.Name = "lblTopFolder"
        Me.lblTopFolder.Size = New System.Drawing.Size(291, 19)
        Me.lblTopFolder.TabIndex = 1
        Me.lblTopFolder.Text = "Верхняя папка"
        Me.lblTopFolder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbMode
        '
        Me.gbMode.Controls.Add(Me.chkModeFiles)
        Me.gbMode.Controls.Add(Me.Panel3)
        Me.gbMode.Controls.Add(Me.rbModeFoldsAndFiles)
        Me.gbMode.Controls.Add(Me.rbGroupsAndUsers)
        Me.gbMode.Location = New System.Drawing.Point(594, 6)
        Me.gbMode.Name = "gbMode"
        Me.gbMode.Size = New System.Drawing.Size(244, 59)
        Me.gbMode.TabIndex = 5
        Me.gbMode.TabStop = False
        Me.gbMode.Text = "П&оказывать с правами доступа :"
        '
        'chkModeFiles
        '
        Me.chkModeFiles.AutoSize = True
        Me.chkModeFiles.Location = New System.Drawing.Point(140, 19)
        Me.chkModeFiles.Name = "chkModeFiles"
        Me.chkModeFiles.Size = New System.Drawing.Size(60, 17)
        Me.chkModeFiles.TabIndex = 3
        Me.chkModeFiles.Text = "&файлы"
        Me.chkModeFiles.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.picFileOrUsr)
        Me.Panel3.Controls.Add(Me.picFldOrGrp)
        Me.Panel3.Location = New System.Drawing.Point(13, 21)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(57, 25)
        Me.Panel3.TabIndex = 0
        '
        'picFileOrUsr
        '
        Me.picFileOrUsr.Location = New System.Drawing.Point(29, 3)
        Me.picFileOrUsr.Name = "picFileOrUsr"
        Me.picFileOrUsr.Size = New System.Drawing.Size(16, 16)
        Me.picFileOrUsr.TabIndex = 5
        Me.picFileOrUsr.TabStop = False
        '
        'picFldOrGrp
        '
        Me.picFldOrGrp.Location = New System.Drawing.Point(7, 3)
        Me.picFldOrGrp.Name = "picFldOrGrp"
        Me.picFldOrGrp.Size = New System.Drawing.Size(16, 16)
        Me.picFldOrGrp.TabIndex = 4
        Me.picFldOrGrp.TabStop = False
        '
        'rbModeFoldsAndFiles
        '
        Me.rbModeFoldsAndFiles.AutoSize = True
        Me.rbModeFoldsAndFiles.Location = New System.Drawing.Point(77, 19)
        Me.rbModeFoldsAndFiles.Name = "rbModeFoldsAndFiles"
        Me.rbModeFoldsAndFiles.Size = New System.Drawing.Size(66, 17)
        Me.rbModeFoldsAndFiles.TabIndex = 1
        Me.rbModeFoldsAndFiles.TabStop = True
        Me.rbModeFoldsAndFiles.Text = "&Папки и"
        Me.rbModeFoldsAndFiles.UseVisualStyleBackColor = True
        '
        'rbGroupsAndUsers
        '
        Me.rbGroupsAndUsers.AutoSize = True
        Me.rbGroupsAndUsers.Enabled = False
        Me.rbGroupsAndUsers.Location = New System.Drawing.Point(77, 34)
        Me.rbGroupsAndUsers.Name = "rbGroupsAndUsers"
        Me.rbGroupsAndUsers.Size = New System.Drawing.Size(157, 17)
        Me.rbGroupsAndUsers.TabIndex = 2
        Me.rbGroupsAndUsers.TabStop = True
        Me.rbGroupsAndUsers.Text = "&Группы или пользователи"
        Me.rbGroupsAndUsers.UseVisualStyleBackColor = True
        '
        'cboLastDir
        '
        Me.cboLastDir.FormattingEnabled = True
        Me.cboLastDir.Location = New System.Drawing.Point(22, 27)
        Me.cboLastDir.MaxDropDownItems = 10
        Me.cboLastDir.Name = "cboLastDir"
        Me.cboLastDir.Size = New System.Drawing.Size(414, 21)
        Me.cboLastDir.TabIndex = 3
        '
        'lblPath
        '
        Me.lblPath.Location = New System.Drawing.Point(24, 6)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(124, 18)
        Me.lblPath.TabIndex = 0
        Me.lblPath.Text = "&Путь к верхней папке:"
        Me.lblPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSelectDir
        '
        Me.btnSelectDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnSelectDir.Image = CType(resources.GetObject("btnSelectDir.Image"), System.Drawing.Image)
        Me.btnSelectDir.Location = New System.Drawing.Point(442, 26)
        Me.btnSelectDir.Name = "btnSelectDir"
        Me.btnSelectDir.Size = New System.Drawing.Size(35, 23)
        Me.btnSelectDir.TabIndex = 4
        Me.ToolTip2.SetToolTip(Me.btnSelectDir, "Выбор папки")
        Me.btnSelectDir.UseVisualStyleBackColor = True
        '
        'SplitMain
        '
        Me.SplitMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitMain.Location = New System.Drawing.Point(5, 194)
        Me.SplitMain.Name = "SplitMain"
        '
        'SplitMain.Panel1
        '
        Me.SplitMain.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitMain.Panel1.Controls.Add(Me.SplitRdnAndFolder)
        '
        'SplitMain.Panel2
        '
        Me.SplitMain.Panel2.Controls.Add(Me.lblFilesCount)
        Me.SplitMain.Panel2.Controls.Add(Me.lvFiles)
        Me.SplitMain.Size = New System.Drawing.Size(841, 390)
        Me.SplitMain.SplitterDistance = 500
        Me.SplitMain.TabIndex = 41
        '
        'SplitRdnAndFolder
        '
        Me.SplitRdnAndFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitRdnAndFolder.Location = New System.Drawing.Point(0, 0)
        Me.SplitRdnAndFolder.Name = "SplitRdnAndFolder"
        '
        'SplitRdnAndFolder.Panel1
        '
        Me.SplitRdnAndFolder.Panel1.Controls.Add(Me.lblRdnsCount)
        Me.SplitRdnAndFolder.Panel1.Controls.Add(Me.tcRDN)
        Me.SplitRdnAndFolder.Panel1.Controls.Add(Me.txtRDN)
        Me.SplitRdnAndFolder.Panel1.Controls.Add(Me.lblRDN)
        Me.SplitRdnAndFolder.Panel1.Controls.Add(Me.txtDepartment)
        Me.SplitRdnAndFolder.Panel1.Controls.Add(Me.lblDepartment)
        Me.SplitRdnAndFolder.Panel1.Controls.Add(Me.lblTelephone)
        Me.SplitRdnAndFolder.Panel1.Controls.Add(Me.txtTelephone)
        Me.SplitRdnAndFolder.Panel1.Controls.Add(Me.txtFamily)
        Me.SplitRdnAndFolder.Panel1.Controls.Add(Me.lblFamily)
        '
        'SplitRdnAndFolder.Panel2
        '
        Me.SplitRdnAndFolder.Panel2.Controls.Add(Me.lblFoldersCount)
        Me.SplitRdnAndFolder.Panel2.Controls.Add(Me.tvFolds)
        Me.SplitRdnAndFolder.Size = New System.Drawing.Size(500, 390)
        Me.SplitRdnAndFolder.SplitterDistance = 212
        Me.SplitRdnAndFolder.TabIndex = 0
        '
        'lblRdnsCount
        '
        Me.lblRdnsCount.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblRdnsCount.Location = New System.Drawing.Point(0, 372)
        Me.lblRdnsCount.Name = "lblRdnsCount"
        Me.lblRdnsCount.Size = New System.Drawing.Size(212, 18)
        Me.lblRdnsCount.TabIndex = 0
        Me.lblRdnsCount.Text = "Пользователей — "
        Me.lblRdnsCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tcRDN
        '
        Me.tcRDN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcRDN.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.tcRDN.Controls.Add(Me.tabRdn0)
        Me.tcRDN.Controls.Add(Me.tabRdn1)
        Me.tcRDN.HotTrack = True
        Me.tcRDN.Location = New System.Drawing.Point(0, 0)
        Me.tcRDN.Margin = New System.Windows.Forms.Padding(0)
        Me.tcRDN.Multiline = True
        Me.tcRDN.Name = "tcRDN"
        Me.tcRDN.Padding = New System.Drawing.Point(0, 0)
        Me.tcRDN.SelectedIndex = 0
        Me.tcRDN.Size = New System.Drawing.Size(213, 301)
        Me.tcRDN.TabIndex = 9
        '
        'tabRdn0
        '
        Me.tabRdn0.Controls.Add(Me.lvRdn0)
        Me.tabRdn0.Location = New System.Drawing.Point(4, 49)
        Me.tabRdn0.Margin = New System.Windows.Forms.Padding(0)
        Me.tabRdn0.Name = "tabRdn0"
        Me.tabRdn0.Size = New System.Drawing.Size(205, 248)
        Me.tabRdn0.TabIndex = 0
        Me.tabRdn0.Text = "С правами доступа"
        Me.tabRdn0.UseVisualStyleBackColor = True
        '
        'lvRdn0
        '
        Me.lvRdn0.BackColor = System.Drawing.Color.White
        Me.lvRdn0.CheckBoxes = True
        Me.lvRdn0.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFami0, Me.colDepa0, Me.colTele0, Me.colFold0})
        Me.lvRdn0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvRdn0.ForeColor = System.Drawing.Color.Black
        Me.lvRdn0.FullRowSelect = True
        Me.lvRdn0.HideSelection = False
        Me.lvRdn0.LabelWrap = False
        Me.lvRdn0.Location = New System.Drawing.Point(0, 0)
        Me.lvRdn0.Margin = New System.Windows.Forms.Padding(0)
        Me.lvRdn0.MultiSelect = False
        Me.lvRdn0.Name = "lvRdn0"
        Me.lvRdn0.Size = New System.Drawing.Size(205, 248)
        Me.lvRdn0.SmallImageList = Me.ilIcon
        Me.lvRdn0.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvRdn0.TabIndex = 0
        Me.lvRdn0.UseCompatibleStateImageBehavior = False
        Me.lvRdn0.View = System.Windows.Forms.View.Details
        '
        'colFami0
        '
        Me.colFami0.Text = "Группа или пользователь"
        Me.colFami0.Width = 172
        '
        'colDepa0
        '
        Me.colDepa0.Text = "Подразделение"
        Me.colDepa0.Width = 120
        '
        'colTele0
        '
        Me.colTele0.Text = "Тлф"
        Me.colTele0.Width = 40
        '
        'colFold0
        '
        Me.colFold0.Text = "В папке"
        Me.colFold0.Width = 80
        '
        'tabRdn1
        '
        Me.tabRdn1.Controls.Add(Me.lvRdn1)
        Me.tabRdn1.Location = New System.Drawing.Point(4, 49)
        Me.tabRdn1.Margin = New System.Windows.Forms.Padding(0)
        Me.tabRdn1.Name = "tabRdn1"
        Me.tabRdn1.Size = New System.Drawing.Size(205, 248)
        Me.tabRdn1.TabIndex = 1
        Me.tabRdn1.Text = "Без прав доступа"
        Me.ToolTip2.SetToolTip(Me.tabRdn1, "11111111111")
        Me.tabRdn1.ToolTipText = "2222222222222"
        Me.tabRdn1.UseVisualStyleBackColor = True
        '
        'lvRdn1
        '
        Me.lvRdn1.CheckBoxes = True
        Me.lvRdn1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFami1, Me.colDepa1, Me.colTele1})
        Me.lvRdn1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvRdn1.FullRowSelect = True
        Me.lvRdn1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvRdn1.HideSelection = False
        Me.lvRdn1.LabelEdit = True
        Me.lvRdn1.Location = New System.Drawing.Point(0, 0)
        Me.lvRdn1.Margin = New System.Windows.Forms.Padding(0)
        Me.lvRdn1.MultiSelect = False
        Me.lvRdn1.Name = "lvRdn1"
        Me.lvRdn1.Size = New System.Drawing.Size(205, 248)
        Me.lvRdn1.SmallImageList = Me.ilIcon
        Me.lvRdn1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvRdn1.TabIndex = 26
        Me.lvRdn1.UseCompatibleStateImageBehavior = False
        Me.lvRdn1.View = System.Windows.Forms.View.Details
        '
        'colFami1
        '
        Me.colFami1.Text = "Группа или пользователь"
        Me.colFami1.Width = 170
        '
        'colDepa1
        '
        Me.colDepa1.Text = "Подразделение"
        Me.colDepa1.Width = 120
        '
        'colTele1
        '
        Me.colTele1.Text = "Тлф"
        Me.colTele1.Width = 40
        '
        'txtRDN
        '
        Me.txtRDN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRDN.BackColor = System.Drawing.SystemColors.Control
        Me.txtRDN.Location = New System.Drawing.Point(64, 304)
        Me.txtRDN.Name = "txtRDN"
        Me.txtRDN.ReadOnly = True
        Me.txtRDN.Size = New System.Drawing.Size(150, 20)
        Me.txtRDN.TabIndex = 2
        Me.txtRDN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblRDN
        '
        Me.lblRDN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRDN.AutoSize = True
        Me.lblRDN.Location = New System.Drawing.Point(4, 307)
        Me.lblRDN.Name = "lblRDN"
        Me.lblRDN.Size = New System.Drawing.Size(34, 13)
        Me.lblRDN.TabIndex = 1
        Me.lblRDN.Text = "RDN:"
        Me.lblRDN.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip2.SetToolTip(Me.lblRDN, "RDN")
        '
        'txtDepartment
        '
        Me.txtDepartment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtDepartment.Location = New System.Drawing.Point(64, 348)
        Me.txtDepartment.Name = "txtDepartment"
        Me.txtDepartment.Size = New System.Drawing.Size(58, 20)
        Me.txtDepartment.TabIndex = 6
        Me.txtDepartment.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDepartment
        '
        Me.lblDepartment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDepartment.AutoSize = True
        Me.lblDepartment.Location = New System.Drawing.Point(4, 351)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(57, 13)
        Me.lblDepartment.TabIndex = 5
        Me.lblDepartment.Text = "Подразд.:"
        Me.lblDepartment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.lblDepartment, "Производственное подразделение")
        '
        'lblTelephone
        '
        Me.lblTelephone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTelephone.AutoSize = True
        Me.lblTelephone.Location = New System.Drawing.Point(128, 351)
        Me.lblTelephone.Name = "lblTelephone"
        Me.lblTelephone.Size = New System.Drawing.Size(31, 13)
        Me.lblTelephone.TabIndex = 8
        Me.lblTelephone.Text = "Тлф:"
        Me.lblTelephone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.lblTelephone, "Номер телефона")
        '
        'txtTelephone
        '
        Me.txtTelephone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTelephone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtTelephone.Location = New System.Drawing.Point(165, 348)
        Me.txtTelephone.Name = "txtTelephone"
        Me.txtTelephone.Size = New System.Drawing.Size(48, 20)
        Me.txtTelephone.TabIndex = 7
        Me.txtTelephone.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFamily
        '
        Me.txtFamily.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFamily.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtFamily.Location = New System.Drawing.Point(64, 326)
        Me.txtFamily.Name = "txtFamily"
        Me.txtFamily.Size = New System.Drawing.Size(150, 20)
        Me.txtFamily.TabIndex = 4
        Me.txtFamily.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFamily
        '
        Me.lblFamily.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFamily.AutoSize = True
        Me.lblFamily.Location = New System.Drawing.Point(3, 329)
        Me.lblFamily.Name = "lblFamily"
        Me.lblFamily.Size = New System.Drawing.Size(37, 13)
        Me.lblFamily.TabIndex = 3
        Me.lblFamily.Text = "ФИО:"
        Me.lblFamily.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.lblFamily, "Фамилия Имя Отчество")
        '
        'lvFiles
        '
        Me.lvFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvFiles.BackColor = System.Drawing.Color.White
        Me.lvFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPerm, Me.colName, Me.colType})
        Me.lvFiles.ForeColor = System.Drawing.Color.Black
        Me.lvFiles.FullRowSelect = True
        Me.lvFiles.GridLines = True
        Me.lvFiles.HideSelection = False
        Me.lvFiles.LabelWrap = False
        Me.lvFiles.LargeImageList = Me.ilIcon
        Me.lvFiles.Location = New System.Drawing.Point(0, 0)
        Me.lvFiles.Name = "lvFiles"
        Me.lvFiles.Size = New System.Drawing.Size(335, 368)
        Me.lvFiles.SmallImageList = Me.ilIcon
        Me.lvFiles.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvFiles.TabIndex = 0
        Me.lvFiles.UseCompatibleStateImageBehavior = False
        Me.lvFiles.View = System.Windows.Forms.View.Details
        '
        'colPerm
        '
        Me.colPerm.Text = ""
        Me.colPerm.Width = 20
        '
        'colName
        '
        Me.colName.Text = "Имя"
        Me.colName.Width = 210
        '
        'colType
        '
        Me.colType.Text = "Тип"
        '
        'SplitTop
        '
        Me.SplitTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitTop.IsSplitterFixed = True
        Me.SplitTop.Location = New System.Drawing.Point(5, 134)
        Me.SplitTop.Name = "SplitTop"
        '
        'SplitTop.Panel1
        '
        Me.SplitTop.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitTop.Panel1.Controls.Add(Me.SplitTopRdnFolder)
        '
        'SplitTop.Panel2
        '
        Me.SplitTop.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitTop.Panel2.Controls.Add(Me.tlpFilePerm)
        Me.SplitTop.Panel2.Controls.Add(Me.cboMaskFile)
        Me.SplitTop.Panel2.Controls.Add(Me.txtFile)
        Me.SplitTop.Panel2.Controls.Add(Me.pnShowFilesDirOrAll)
        Me.SplitTop.Panel2.Controls.Add(Me.chkShowFiles)
        Me.SplitTop.Panel2.Controls.Add(Me.pnShowFilesPermOrAll)
        Me.SplitTop.Size = New System.Drawing.Size(841, 59)
        Me.SplitTop.SplitterDistance = 500
        Me.SplitTop.TabIndex = 47
        '
        'SplitTopRdnFolder
        '
        Me.SplitTopRdnFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitTopRdnFolder.IsSplitterFixed = True
        Me.SplitTopRdnFolder.Location = New System.Drawing.Point(0, 0)
        Me.SplitTopRdnFolder.Name = "SplitTopRdnFolder"
        '
        'SplitTopRdnFolder.Panel1
        '
        Me.SplitTopRdnFolder.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitTopRdnFolder.Panel1.Controls.Add(Me.pnShowUsersPermOrAll)
        Me.SplitTopRdnFolder.Panel1.Controls.Add(Me.cboMaskUser)
        Me.SplitTopRdnFolder.Panel1.Controls.Add(Me.txtRdns)
        '
        'SplitTopRdnFolder.Panel2
        '
        Me.SplitTopRdnFolder.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitTopRdnFolder.Panel2.Controls.Add(Me.tlpFoldPerm)
        Me.SplitTopRdnFolder.Panel2.Controls.Add(Me.pnShowFoldersPermOrAll)
        Me.SplitTopRdnFolder.Panel2.Controls.Add(Me.cboMaskFolder)
        Me.SplitTopRdnFolder.Panel2.Controls.Add(Me.txtFolder)
        Me.SplitTopRdnFolder.Size = New System.Drawing.Size(500, 59)
        Me.SplitTopRdnFolder.SplitterDistance = 212
        Me.SplitTopRdnFolder.TabIndex = 0
        '
        'pnShowUsersPermOrAll
        '
        Me.pnShowUsersPermOrAll.Controls.Add(Me.rbShowUsersPerm)
        Me.pnShowUsersPermOrAll.Controls.Add(Me.rbShowUsersAll)
        Me.pnShowUsersPermOrAll.Location = New System.Drawing.Point(1, 32)
        Me.pnShowUsersPermOrAll.Name = "pnShowUsersPermOrAll"
        Me.pnShowUsersPermOrAll.Size = New System.Drawing.Size(54, 26)
        Me.pnShowUsersPermOrAll.TabIndex = 60
        '
        'rbShowUsersPerm
        '
        Me.rbShowUsersPerm.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbShowUsersPerm.Image = CType(resources.GetObject("rbShowUsersPerm.Image"), System.Drawing.Image)
        Me.rbShowUsersPerm.Location = New System.Drawing.Point(27, 0)
        Me.rbShowUsersPerm.Name = "rbShowUsersPerm"
        Me.rbShowUsersPerm.Size = New System.Drawing.Size(26, 26)
        Me.rbShowUsersPerm.TabIndex = 0
        Me.rbShowUsersPerm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip2.SetToolTip(Me.rbShowUsersPerm, "Показывать только группы и пользователей, имеющие права доступа")
        Me.rbShowUsersPerm.UseVisualStyleBackColor = True
        '
        'rbShowUsersAll
        '
        Me.rbShowUsersAll.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbShowUsersAll.Image = CType(resources.GetObject("rbShowUsersAll.Image"), System.Drawing.Image)
        Me.rbShowUsersAll.Location = New System.Drawing.Point(1, 0)
        Me.rbShowUsersAll.Name = "rbShowUsersAll"
        Me.rbShowUsersAll.Size = New System.Drawing.Size(26, 26)
        Me.rbShowUsersAll.TabIndex = 1
        Me.rbShowUsersAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip2.SetToolTip(Me.rbShowUsersAll, "Показывать все группы и всех пользователей")
        Me.rbShowUsersAll.UseVisualStyleBackColor = True
        '
        'cboMaskUser
        '
        Me.cboMaskUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMaskUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cboMaskUser.FormattingEnabled = True
        Me.cboMaskUser.Location = New System.Drawing.Point(61, 36)
        Me.cboMaskUser.MaxDropDownItems = 10
        Me.cboMaskUser.Name = "cboMaskUser"
        Me.cboMaskUser.Size = New System.Drawing.Size(152, 21)
        Me.cboMaskUser.TabIndex = 2
        Me.cboMaskUser.Text = "*"
        Me.ToolTip2.SetToolTip(Me.cboMaskUser, "Фильтр имен групп и пользователей")
        '
        'txtRdns
        '
        Me.txtRdns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRdns.BackColor = System.Drawing.SystemColors.Control
        Me.txtRdns.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRdns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtRdns.Location = New System.Drawing.Point(1, 1)
        Me.txtRdns.Multiline = True
        Me.txtRdns.Name = "txtRdns"
        Me.txtRdns.ReadOnly = True
        Me.txtRdns.Size = New System.Drawing.Size(209, 30)
        Me.txtRdns.TabIndex = 1
        Me.txtRdns.TabStop = False
        Me.txtRdns.Text = "Группа или" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "пользователь"
        Me.txtRdns.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tlpFoldPerm
        '
        Me.tlpFoldPerm.ColumnCount = 6
        Me.tlpFoldPerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66158!))
        Me.tlpFoldPerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66824!))
        Me.tlpFoldPerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66824!))
        Me.tlpFoldPerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66824!))
        Me.tlpFoldPerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66825!))
        Me.tlpFoldPerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66545!))
        Me.tlpFoldPerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldFP, 0, 1)
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldEP, 5, 1)
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldE, 5, 0)
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldNP, 4, 1)
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldN, 4, 0)
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldRP, 3, 1)
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldR, 3, 0)
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldWP, 2, 1)
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldW, 2, 0)
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldCP, 1, 1)
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldC, 1, 0)
        Me.tlpFoldPerm.Controls.Add(Me.btnFoldF, 0, 0)
        Me.tlpFoldPerm.Location = New System.Drawing.Point(61, 32)
        Me.tlpFoldPerm.Name = "tlpFoldPerm"
        Me.tlpFoldPerm.RowCount = 2
        Me.tlpFoldPerm.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFoldPerm.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFoldPerm.Size = New System.Drawing.Size(145, 26)
        Me.tlpFoldPerm.TabIndex = 62
        '
        'btnFoldFP
        '
        Me.btnFoldFP.BackColor = System.Drawing.Color.Purple
        Me.btnFoldFP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFoldFP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFoldFP.ForeColor = System.Drawing.Color.Black
        Me.btnFoldFP.Image = CType(resources.GetObject("btnFoldFP.Image"), System.Drawing.Image)
        Me.btnFoldFP.Location = New System.Drawing.Point(0, 13)
        Me.btnFoldFP.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldFP.Name = "btnFoldFP"
        Me.btnFoldFP.Size = New System.Drawing.Size(24, 13)
        Me.btnFoldFP.TabIndex = 5
        Me.ToolTip2.SetToolTip(Me.btnFoldFP, "Полный доступ +")
        Me.btnFoldFP.UseVisualStyleBackColor = False
        '
        'btnFoldEP
        '
        Me.btnFoldEP.BackColor = System.Drawing.Color.White
        Me.btnFoldEP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFoldEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFoldEP.ForeColor = System.Drawing.Color.Black
        Me.btnFoldEP.Image = CType(resources.GetObject("btnFoldEP.Image"), System.Drawing.Image)
        Me.btnFoldEP.Location = New System.Drawing.Point(120, 13)
        Me.btnFoldEP.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldEP.Name = "btnFoldEP"
        Me.btnFoldEP.Size = New System.Drawing.Size(25, 13)
        Me.btnFoldEP.TabIndex = 11
        Me.btnFoldEP.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip2.SetToolTip(Me.btnFoldEP, "Пользователь отсутствует +")
        Me.btnFoldEP.UseVisualStyleBackColor = False
        '
        'btnFoldE
        '
        Me.btnFoldE.BackColor = System.Drawing.Color.White
        Me.btnFoldE.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnFoldE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFoldE.ForeColor = System.Drawing.Color.Black
        Me.btnFoldE.Location = New System.Drawing.Point(120, 0)
        Me.btnFoldE.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldE.Name = "btnFoldE"
        Me.btnFoldE.Size = New System.Drawing.Size(25, 13)
        Me.btnFoldE.TabIndex = 10
        Me.ToolTip2.SetToolTip(Me.btnFoldE, "Пользователь отсутствует")
        Me.btnFoldE.UseVisualStyleBackColor = False
        '
        'btnFoldNP
        '
        Me.btnFoldNP.BackColor = System.Drawing.Color.Red
        Me.btnFoldNP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFoldNP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFoldNP.ForeColor = System.Drawing.Color.Black
        Me.btnFoldNP.Image = CType(resources.GetObject("btnFoldNP.Image"), System.Drawing.Image)
        Me.btnFoldNP.Location = New System.Drawing.Point(96, 13)
        Me.btnFoldNP.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldNP.Name = "btnFoldNP"
        Me.btnFoldNP.Size = New System.Drawing.Size(24, 13)
        Me.btnFoldNP.TabIndex = 9
        Me.ToolTip2.SetToolTip(Me.btnFoldNP, "Отказано в доступе +")
        Me.btnFoldNP.UseVisualStyleBackColor = False
        '
        'btnFoldN
        '
        Me.btnFoldN.BackColor = System.Drawing.Color.Red
        Me.btnFoldN.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnFoldN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFoldN.ForeColor = System.Drawing.Color.Black
        Me.btnFoldN.Location = New System.Drawing.Point(96, 0)
        Me.btnFoldN.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldN.Name = "btnFoldN"
        Me.btnFoldN.Size = New System.Drawing.Size(24, 13)
        Me.btnFoldN.TabIndex = 8
        Me.ToolTip2.SetToolTip(Me.btnFoldN, "Отказано в доступе")
        Me.btnFoldN.UseVisualStyleBackColor = False
        '
        'btnFoldRP
        '
        Me.btnFoldRP.BackColor = System.Drawing.Color.Orange
        Me.btnFoldRP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFoldRP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFoldRP.ForeColor = System.Drawing.Color.Black
        Me.btnFoldRP.Image = CType(resources.GetObject("btnFoldRP.Image"), System.Drawing.Image)
        Me.btnFoldRP.Location = New System.Drawing.Point(72, 13)
        Me.btnFoldRP.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldRP.Name = "btnFoldRP"
        Me.btnFoldRP.Size = New System.Drawing.Size(24, 13)
        Me.btnFoldRP.TabIndex = 7
        Me.ToolTip2.SetToolTip(Me.btnFoldRP, "Чтение +")
        Me.btnFoldRP.UseVisualStyleBackColor = False
        '
        'btnFoldR
        '
        Me.btnFoldR.BackColor = System.Drawing.Color.Orange
        Me.btnFoldR.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnFoldR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFoldR.ForeColor = System.Drawing.Color.Black
        Me.btnFoldR.Location = New System.Drawing.Point(72, 0)
        Me.btnFoldR.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldR.Name = "btnFoldR"
        Me.btnFoldR.Size = New System.Drawing.Size(24, 13)
        Me.btnFoldR.TabIndex = 6
        Me.ToolTip2.SetToolTip(Me.btnFoldR, "Чтение")
        Me.btnFoldR.UseVisualStyleBackColor = False
        '
        'btnFoldWP
        '
        Me.btnFoldWP.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnFoldWP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFoldWP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFoldWP.ForeColor = System.Drawing.Color.Black
        Me.btnFoldWP.Image = CType(resources.GetObject("btnFoldWP.Image"), System.Drawing.Image)
        Me.btnFoldWP.Location = New System.Drawing.Point(48, 13)
        Me.btnFoldWP.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldWP.Name = "btnFoldWP"
        Me.btnFoldWP.Size = New System.Drawing.Size(24, 13)
        Me.btnFoldWP.TabIndex = 5
        Me.ToolTip2.SetToolTip(Me.btnFoldWP, "Запись +")
        Me.btnFoldWP.UseVisualStyleBackColor = False
        '
        'btnFoldW
        '
        Me.btnFoldW.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnFoldW.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnFoldW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFoldW.ForeColor = System.Drawing.Color.Black
        Me.btnFoldW.Location = New System.Drawing.Point(48, 0)
        Me.btnFoldW.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldW.Name = "btnFoldW"
        Me.btnFoldW.Size = New System.Drawing.Size(24, 13)
        Me.btnFoldW.TabIndex = 4
        Me.ToolTip2.SetToolTip(Me.btnFoldW, "Запись")
        Me.btnFoldW.UseVisualStyleBackColor = False
        '
        'btnFoldCP
        '
        Me.btnFoldCP.BackColor = System.Drawing.Color.LimeGreen
        Me.btnFoldCP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFoldCP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFoldCP.ForeColor = System.Drawing.Color.Black
        Me.btnFoldCP.Image = CType(resources.GetObject("btnFoldCP.Image"), System.Drawing.Image)
        Me.btnFoldCP.Location = New System.Drawing.Point(24, 13)
        Me.btnFoldCP.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldCP.Name = "btnFoldCP"
        Me.btnFoldCP.Size = New System.Drawing.Size(24, 13)
        Me.btnFoldCP.TabIndex = 3
        Me.ToolTip2.SetToolTip(Me.btnFoldCP, "Изменение +")
        Me.btnFoldCP.UseVisualStyleBackColor = False
        '
        'btnFoldC
        '
        Me.btnFoldC.BackColor = System.Drawing.Color.LimeGreen
        Me.btnFoldC.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnFoldC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFoldC.ForeColor = System.Drawing.Color.Black
        Me.btnFoldC.Location = New System.Drawing.Point(24, 0)
        Me.btnFoldC.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldC.Name = "btnFoldC"
        Me.btnFoldC.Size = New System.Drawing.Size(24, 13)
        Me.btnFoldC.TabIndex = 2
        Me.ToolTip2.SetToolTip(Me.btnFoldC, "Изменение")
        Me.btnFoldC.UseVisualStyleBackColor = False
        '
        'btnFoldF
        '
        Me.btnFoldF.BackColor = System.Drawing.Color.Purple
        Me.btnFoldF.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnFoldF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFoldF.Location = New System.Drawing.Point(0, 0)
        Me.btnFoldF.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFoldF.Name = "btnFoldF"
        Me.btnFoldF.Size = New System.Drawing.Size(24, 13)
        Me.btnFoldF.TabIndex = 0
        Me.ToolTip2.SetToolTip(Me.btnFoldF, "Полный доступ")
        Me.btnFoldF.UseVisualStyleBackColor = False
        '
        'pnShowFoldersPermOrAll
        '
        Me.pnShowFoldersPermOrAll.Controls.Add(Me.rbShowFoldersPerm)
        Me.pnShowFoldersPermOrAll.Controls.Add(Me.rbShowFoldersAll)
        Me.pnShowFoldersPermOrAll.Location = New System.Drawing.Point(1, 32)
        Me.pnShowFoldersPermOrAll.Name = "pnShowFoldersPermOrAll"
        Me.pnShowFoldersPermOrAll.Size = New System.Drawing.Size(54, 26)
        Me.pnShowFoldersPermOrAll.TabIndex = 60
        '
        'rbShowFoldersPerm
        '
        Me.rbShowFoldersPerm.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbShowFoldersPerm.Image = CType(resources.GetObject("rbShowFoldersPerm.Image"), System.Drawing.Image)
        Me.rbShowFoldersPerm.Location = New System.Drawing.Point(27, 0)
        Me.rbShowFoldersPerm.Name = "rbShowFoldersPerm"
        Me.rbShowFoldersPerm.Size = New System.Drawing.Size(26, 26)
        Me.rbShowFoldersPerm.TabIndex = 0
        Me.rbShowFoldersPerm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip2.SetToolTip(Me.rbShowFoldersPerm, "Показывать только папки с правами доступа")
        Me.rbShowFoldersPerm.UseVisualStyleBackColor = True
        '
        'rbShowFoldersAll
        '
        Me.rbShowFoldersAll.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbShowFoldersAll.Image = CType(resources.GetObject("rbShowFoldersAll.Image"), System.Drawing.Image)
        Me.rbShowFoldersAll.Location = New System.Drawing.Point(1, 0)
        Me.rbShowFoldersAll.Name = "rbShowFoldersAll"
        Me.rbShowFoldersAll.Size = New System.Drawing.Size(26, 26)
        Me.rbShowFoldersAll.TabIndex = 1
        Me.rbShowFoldersAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip2.SetToolTip(Me.rbShowFoldersAll, "Показывать все папки")
        Me.rbShowFoldersAll.UseVisualStyleBackColor = True
        '
        'cboMaskFolder
        '
        Me.cboMaskFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMaskFolder.Enabled = False
        Me.cboMaskFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cboMaskFolder.FormattingEnabled = True
        Me.cboMaskFolder.Location = New System.Drawing.Point(212, 36)
        Me.cboMaskFolder.MaxDropDownItems = 10
        Me.cboMaskFolder.Name = "cboMaskFolder"
        Me.cboMaskFolder.Size = New System.Drawing.Size(72, 21)
        Me.cboMaskFolder.TabIndex = 57
        Me.cboMaskFolder.Text = "*"
        Me.ToolTip2.SetToolTip(Me.cboMaskFolder, "Фильтр имен папок")
        '
        'txtFolder
        '
        Me.txtFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtFolder.Location = New System.Drawing.Point(1, 1)
        Me.txtFolder.Multiline = True
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(282, 30)
        Me.txtFolder.TabIndex = 0
        Me.txtFolder.TabStop = False
        Me.txtFolder.Text = "Имя" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "папки"
        Me.txtFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tlpFilePerm
        '
        Me.tlpFilePerm.ColumnCount = 6
        Me.tlpFilePerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpFilePerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpFilePerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpFilePerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpFilePerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpFilePerm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpFilePerm.Controls.Add(Me.btnFileE, 5, 0)
        Me.tlpFilePerm.Controls.Add(Me.btnFileN, 4, 0)
        Me.tlpFilePerm.Controls.Add(Me.btnFileR, 3, 0)
        Me.tlpFilePerm.Controls.Add(Me.btnFileW, 2, 0)
        Me.tlpFilePerm.Controls.Add(Me.btnFileC, 1, 0)
        Me.tlpFilePerm.Controls.Add(Me.btnFileF, 0, 0)
        Me.tlpFilePerm.Location = New System.Drawing.Point(119, 32)
        Me.tlpFilePerm.Name = "tlpFilePerm"
        Me.tlpFilePerm.RowCount = 1
        Me.tlpFilePerm.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFilePerm.Size = New System.Drawing.Size(145, 26)
        Me.tlpFilePerm.TabIndex = 62
        '
        'btnFileE
        '
        Me.btnFileE.BackColor = System.Drawing.Color.White
        Me.btnFileE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFileE.Location = New System.Drawing.Point(120, 0)
        Me.btnFileE.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFileE.Name = "btnFileE"
        Me.btnFileE.Size = New System.Drawing.Size(25, 26)
        Me.btnFileE.TabIndex = 5
        Me.ToolTip2.SetToolTip(Me.btnFileE, "Пользователь отсутствует")
        Me.btnFileE.UseVisualStyleBackColor = False
        '
        'btnFileN
        '
        Me.btnFileN.BackColor = System.Drawing.Color.Red
        Me.btnFileN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFileN.Location = New System.Drawing.Point(96, 0)
        Me.btnFileN.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFileN.Name = "btnFileN"
        Me.btnFileN.Size = New System.Drawing.Size(24, 26)
        Me.btnFileN.TabIndex = 4
        Me.ToolTip2.SetToolTip(Me.btnFileN, "Отказано в доступе")
        Me.btnFileN.UseVisualStyleBackColor = False
        '
        'btnFileR
        '
        Me.btnFileR.BackColor = System.Drawing.Color.Orange
        Me.btnFileR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFileR.Location = New System.Drawing.Point(72, 0)
        Me.btnFileR.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFileR.Name = "btnFileR"
        Me.btnFileR.Size = New System.Drawing.Size(24, 26)
        Me.btnFileR.TabIndex = 3
        Me.ToolTip2.SetToolTip(Me.btnFileR, "Чтение")
        Me.btnFileR.UseVisualStyleBackColor = False
        '
        'btnFileW
        '
        Me.btnFileW.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnFileW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFileW.Location = New System.Drawing.Point(48, 0)
        Me.btnFileW.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFileW.Name = "btnFileW"
        Me.btnFileW.Size = New System.Drawing.Size(24, 26)
        Me.btnFileW.TabIndex = 2
        Me.ToolTip2.SetToolTip(Me.btnFileW, "Запись")
        Me.btnFileW.UseVisualStyleBackColor = False
        '
        'btnFileC
        '
        Me.btnFileC.BackColor = System.Drawing.Color.LimeGreen
        Me.btnFileC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFileC.Location = New System.Drawing.Point(24, 0)
        Me.btnFileC.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFileC.Name = "btnFileC"
        Me.btnFileC.Size = New System.Drawing.Size(24, 26)
        Me.btnFileC.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.btnFileC, "Изменение")
        Me.btnFileC.UseVisualStyleBackColor = False
        '
        'btnFileF
        '
        Me.btnFileF.BackColor = System.Drawing.Color.Purple
        Me.btnFileF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnFileF.Location = New System.Drawing.Point(0, 0)
        Me.btnFileF.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFileF.Name = "btnFileF"
        Me.btnFileF.Size = New System.Drawing.Size(24, 26)
        Me.btnFileF.TabIndex = 0
        Me.ToolTip2.SetToolTip(Me.btnFileF, "Полный доступ")
        Me.btnFileF.UseVisualStyleBackColor = False
        '
        'cboMaskFile
        '
        Me.cboMaskFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMaskFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cboMaskFile.FormattingEnabled = True
        Me.cboMaskFile.Location = New System.Drawing.Point(269, 35)
        Me.cboMaskFile.MaxDropDownItems = 10
        Me.cboMaskFile.Name = "cboMaskFile"
        Me.cboMaskFile.Size = New System.Drawing.Size(MAX_LAST_DIR, 21)
        Me.cboMaskFile.TabIndex = 61
        Me.cboMaskFile.Text = "*"
        Me.ToolTip2.SetToolTip(Me.cboMaskFile, "Фильтр имен файлов")
        '
        'txtFile
        '
        Me.txtFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFile.BackColor = System.Drawing.SystemColors.Control
        Me.txtFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtFile.Location = New System.Drawing.Point(2, 1)
        Me.txtFile.Multiline = True
        Me.txtFile.Name = "txtFile"
        Me.txtFile.ReadOnly = True
        Me.txtFile.Size = New System.Drawing.Size(334, 30)
        Me.txtFile.TabIndex = 0
        Me.txtFile.TabStop = False
        Me.txtFile.Text = "Имя" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "файла"
        Me.txtFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnShowFilesDirOrAll
        '
        Me.pnShowFilesDirOrAll.Controls.Add(Me.rbCurDir)
        Me.pnShowFilesDirOrAll.Controls.Add(Me.rbAllSubDir)
        Me.pnShowFilesDirOrAll.Location = New System.Drawing.Point(60, 32)
        Me.pnShowFilesDirOrAll.Name = "pnShowFilesDirOrAll"
        Me.pnShowFilesDirOrAll.Size = New System.Drawing.Size(54, 26)
        Me.pnShowFilesDirOrAll.TabIndex = 60
        '
        'rbCurDir
        '
        Me.rbCurDir.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbCurDir.Image = CType(resources.GetObject("rbCurDir.Image"), System.Drawing.Image)
        Me.rbCurDir.Location = New System.Drawing.Point(27, 0)
        Me.rbCurDir.Name = "rbCurDir"
        Me.rbCurDir.Size = New System.Drawing.Size(26, 26)
        Me.rbCurDir.TabIndex = 0
        Me.rbCurDir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip2.SetToolTip(Me.rbCurDir, "Показывать только файлы текущей папки")
        Me.rbCurDir.UseVisualStyleBackColor = True
        '
        'rbAllSubDir
        '
        Me.rbAllSubDir.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbAllSubDir.Image = CType(resources.GetObject("rbAllSubDir.Image"), System.Drawing.Image)
        Me.rbAllSubDir.Location = New System.Drawing.Point(0, 0)
        Me.rbAllSubDir.Name = "rbAllSubDir"
        Me.rbAllSubDir.Size = New System.Drawing.Size(26, 26)
        Me.rbAllSubDir.TabIndex = 1
        Me.rbAllSubDir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip2.SetToolTip(Me.rbAllSubDir, "Показывать файлы текущей папки и всех ее подпапок")
        Me.rbAllSubDir.UseVisualStyleBackColor = True
        '
        'chkShowFiles
        '
        Me.chkShowFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowFiles.Location = New System.Drawing.Point(318, 39)
        Me.chkShowFiles.Name = "chkShowFiles"
        Me.chkShowFiles.Size = New System.Drawing.Size(17, 17)
        Me.chkShowFiles.TabIndex = 58
        Me.chkShowFiles.UseVisualStyleBackColor = True
        '
        'pnShowFilesPermOrAll
        '
        Me.pnShowFilesPermOrAll.Controls.Add(Me.rbShowFilesPerm)
        Me.pnShowFilesPermOrAll.Controls.Add(Me.rbShowFilesAll)
        Me.pnShowFilesPermOrAll.Location = New System.Drawing.Point(1, 32)
        Me.pnShowFilesPermOrAll.Name = "pnShowFilesPermOrAll"
        Me.pnShowFilesPermOrAll.Size = New System.Drawing.Size(54, 26)
        Me.pnShowFilesPermOrAll.TabIndex = 59
        '
        'rbShowFilesPerm
        '
        Me.rbShowFilesPerm.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbShowFilesPerm.Image = CType(resources.GetObject("rbShowFilesPerm.Image"), System.Drawing.Image)
        Me.rbShowFilesPerm.Location = New System.Drawing.Point(27, 0)
        Me.rbShowFilesPerm.Name = "rbShowFilesPerm"
        Me.rbShowFilesPerm.Size = New System.Drawing.Size(26, 26)
        Me.rbShowFilesPerm.TabIndex = 0
        Me.rbShowFilesPerm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip2.SetToolTip(Me.rbShowFilesPerm, "Показывать только файлы с правами доступа")
        Me.rbShowFilesPerm.UseVisualStyleBackColor = True
        '
        'rbShowFilesAll
        '
        Me.rbShowFilesAll.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbShowFilesAll.Image = CType(resources.GetObject("rbShowFilesAll.Image"), System.Drawing.Image)
        Me.rbShowFilesAll.Location = New System.Drawing.Point(1, 0)
        Me.rbShowFilesAll.Name = "rbShowFilesAll"
        Me.rbShowFilesAll.Size = New System.Drawing.Size(26, 26)
        Me.rbShowFilesAll.TabIndex = 1
        Me.rbShowFilesAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip2.SetToolTip(Me.rbShowFilesAll, "Показывать все файлы")
        Me.rbShowFilesAll.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 640)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(842, 5)
        Me.GroupBox2.TabIndex = 52
        Me.GroupBox2.TabStop = False
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 12
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.71659!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.26522!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.91658!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.13531!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.27907!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.68723!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label21, 7, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label20, 9, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label19, 11, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label18, 10, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label17, 8, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label16, 6, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label15, 5, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label14, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label13, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label12, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label11, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(6, 650)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(838, 15)
        Me.TableLayoutPanel3.TabIndex = 53
        '
        'Label21
        '
        Me.Label21.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.Location = New System.Drawing.Point(404, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(114, 15)
        Me.Label21.TabIndex = 54
        Me.Label21.Text = "Только чтение"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.Label21, "Только чтение")
        '
        'Label20
        '
        Me.Label20.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.Location = New System.Drawing.Point(540, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(123, 15)
        Me.Label20.TabIndex = 54
        Me.Label20.Text = "Отказано в доступе"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.Label20, "Отказано в доступе")
        '
        'Label19
        '
        Me.Label19.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.Location = New System.Drawing.Point(684, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(151, 15)
        Me.Label19.TabIndex = 54
        Me.Label19.Text = "Пользователь отсутствует"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.Label19, "Пользователь отсутствует")
        '
        'Label18
        '
        Me.Label18.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.Location = New System.Drawing.Point(666, 0)
        Me.Label18.Margin = New System.Windows.Forms.Padding(0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(15, 15)
        Me.Label18.TabIndex = 54
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.Label18, "Пользователь отсутствует")
        '
        'Label17
        '
        Me.Label17.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.BackColor = System.Drawing.Color.Red
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label17.Location = New System.Drawing.Point(521, 0)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 15)
        Me.Label17.TabIndex = 54
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.Label17, "Отказано в доступе")
        '
        'Label16
        '
        Me.Label16.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.Color.Orange
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label16.Location = New System.Drawing.Point(386, 0)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(15, 15)
        Me.Label16.TabIndex = 54
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.Label16, "Только чтение")
        '
        'Label15
        '
        Me.Label15.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.Location = New System.Drawing.Point(263, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 15)
        Me.Label15.TabIndex = 54
        Me.Label15.Text = "Только запись"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.Label15, "Только запись")
        '
        'Label14
        '
        Me.Label14.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.Location = New System.Drawing.Point(245, 0)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(15, 15)
        Me.Label14.TabIndex = 54
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.Label14, "Только запись")
        '
        'Label13
        '
        Me.Label13.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.Location = New System.Drawing.Point(142, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 15)
        Me.Label13.TabIndex = 54
        Me.Label13.Text = "Изменение"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.Label13, "Изменение (чтение и запись)")
        '
        'Label12
        '
        Me.Label12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.LimeGreen
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Location = New System.Drawing.Point(124, 0)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(15, 15)
        Me.Label12.TabIndex = 54
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.Label12, "Изменение (чтение и запись)")
        '
        'Label11
        '
        Me.Label11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.Location = New System.Drawing.Point(18, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(103, 15)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "Полный доступ"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Purple
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(15, 15)
        Me.Label10.TabIndex = 54
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip2.SetToolTip(Me.Label10, "Полный доступ")
        '
        'ToolTip2
        '
        Me.ToolTip2.AutoPopDelay = 3000
        Me.ToolTip2.InitialDelay = 250
        Me.ToolTip2.ReshowDelay = 100
        Me.ToolTip2.ShowAlways = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(852, 693)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.SplitTop)
        Me.Controls.Add(Me.SplitMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.MinimumSize = New System.Drawing.Size(860, 720)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "БрагинПравдос"
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.gbMode.ResumeLayout(False)
        Me.gbMode.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.picFileOrUsr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFldOrGrp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitMain.Panel1.ResumeLayout(False)
        Me.SplitMain.Panel2.ResumeLayout(False)
        Me.SplitMain.ResumeLayout(False)
        Me.SplitRdnAndFolder.Panel1.ResumeLayout(False)
        Me.SplitRdnAndFolder.Panel1.PerformLayout()
        Me.SplitRdnAndFolder.Panel2.ResumeLayout(False)
        Me.SplitRdnAndFolder.ResumeLayout(False)
        Me.tcRDN.ResumeLayout(False)
        Me.tabRdn0.ResumeLayout(False)
        Me.tabRdn1.ResumeLayout(False)
        Me.SplitTop.Panel1.ResumeLayout(False)
        Me.SplitTop.Panel2.ResumeLayout(False)
        Me.SplitTop.Panel2.PerformLayout()
        Me.SplitTop.ResumeLayout(False)
        Me.SplitTopRdnFolder.Panel1.ResumeLayout(False)
        Me.SplitTopRdnFolder.Panel1.PerformLayout()
        Me.SplitTopRdnFolder.Panel2.ResumeLayout(False)
        Me.SplitTopRdnFolder.Panel2.PerformLayout()
        Me.SplitTopRdnFolder.ResumeLayout(False)
        Me.pnShowUsersPermOrAll.ResumeLayout(False)
        Me.tlpFoldPerm.ResumeLayout(False)
        Me.pnShowFoldersPermOrAll.ResumeLayout(False)
        Me.tlpFilePerm.ResumeLayout(False)
        Me.pnShowFilesDirOrAll.ResumeLayout(False)
        Me.pnShowFilesPermOrAll.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
