Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The debugger steps over this designer method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no components, and managed members are
        ' released only when disposing is True, not from the finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not components existed, so the form's own handle is always released.
        MyBase.Dispose(disposing)
    End Sub

    'Прочети последната папка и масив от масиви
    Private mArrLastDir(MAX_LAST_DIR) As String

    'Данни за филтрите
    'Текущи масиви за маски филтри
    Private mArrMaskFolder(MAX_MASK_FOLDER) As String
    ''' <summary>
    ''' Indexes 0 to 38, so 39 masks, the same bound as the folder masks.
    ''' </summary>
    Private mArrMaskFile(MAX_MASK_FILE) As String
    Private mArrMaskUser(MAX_MASK_USER) As String

    'Данни за списъците папки и файлове
    'Масив и номерация за папки и файлове
    Private mArrDir(MAX_FOLDS) As String
    ''' <summary>
    ''' Upper bound 1000000 gives 1,000,001 slots, allocated with each form; the references alone
    ''' take about 8 MB per array in a 64-bit process.
    ''' </summary>
    Private mArrFile(MAX_FILES) As String

    'Критерий за група, потребител, папки, файлов,
    Private mbViewGroups As Boolean = False
    Private mbViewUsers As Boolean = False
    Private mbShowFiles As Boolean = False
    Private mbOnlyFoldsAI As Boolean = False
    Private mbModeFoldsAndFiles As Boolean = True
    Private mbModeFiles As Boolean = True

    'Критерий за Всички потребители, папки, файлове
    Private mbShowUsersAll As Boolean = False
    Private mbShowFoldsAll As Boolean = False
    Private mbShowFilesAll As Boolean = False
    Private mbShowSubFold As Boolean = False

    'Избор на датите
    Private mbRdnChecked As Boolean = False
    Private mbRdnSelected As Boolean = False
    'Избор на файл
    Private mbFilesChecked As Boolean = False
    'Критерий за всички потребителни папки или текуща папка с под папки
    Private mbCurrFld As Boolean = False
    Private mbAllFld As Boolean = False
    'Критерий за всички потребители или само допустими
    Private mbUsersAll As Boolean = False
    Private mbUsersPerm As Boolean = False
    'Флаг за зареждане на всички групи в treeview
    Private mbFillingUsers As Boolean = False
    'Флаг за пълно зареждане на дървото с папки
    Private mbFillTreeView As Boolean = False
    'Фиаг за зареждане на подпапка в дървото
    Private mbFillingSubfolders As Boolean = False

    'Подсказка за дървото  - folders treeview, широк списък, потребители
    Private ToolTip1 As New ToolTip
    'Сравнение по колони
    Private Comparer As New ItemComparer
    'Временен масив за елементи на listview при динамично пълнене

    Private mbLastDirSelectedChenged As Boolean = False
    Private mbFolderSelected As Boolean = False
    Private mbFolderChecked As Boolean = False
    Private mbSubfolderChecked As Boolean = False
    Private mbFileSelected As Boolean = False

    'Заглавие на колони за групите/потребителите и 
    '                    списъка с файлове
    Private mArrRdn0Col(2) As String
    Private mArrRdn1Col(1) As String
    ''' <summary>
    ''' Three titles, indexes 0 to 2; mArrRdn1Col holds two.
    ''' </summary>
    Private mArrFileCol(2) As String
    'Комбиниран списък с текстови стойности
    Private oCbList As New clsComboBoxList

    ' Флаг за промяна на стойността на комбинирания списък в текстови
    Private mbComboTextChanged As Boolean = False
    ' Флаг за оразмеряване
    Private mbResize As Boolean = False
#End Region


End Class
