' Sorts ListView rows by the text of one column, given to the list as its item sorter. Setting
' ColumnIndex to the column already in use flips the direction, and setting a different column
' switches to that column and restarts ascending. For example, setting 2 and then 2 again sorts
' column 2 descending.
Option Strict On
Option Explicit On 

Imports Microsoft.VisualBasic
Imports System.Collections
Imports System.Windows.Forms

Friend Class ItemComparer
    Implements IComparer

    Private ColIndex As Integer
    Private SortAscending As Boolean

    Public WriteOnly Property ColumnIndex() As Integer
        Set(ByVal Value As Integer)
            If ColIndex = Value Then
                SortAscending = Not SortAscending
            Else
                ColIndex = Value
                SortAscending = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the raw culture-aware, case-sensitive result of the last comparison, before any
    ''' descending flip.
    ''' </summary>
    Public CompareResult As Integer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim xItem As String = CType(x, ListViewItem).SubItems(ColIndex).Text
        Dim yItem As String = CType(y, ListViewItem).SubItems(ColIndex).Text
        CompareResult = String.Compare(xItem, yItem)

        If SortAscending Then
            Return CompareResult
        Else
            ' Negating the result reverses the order without changing the comparison itself.
            Return CompareResult * -1
        End If
    End Function
End Class
