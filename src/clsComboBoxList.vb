' Keeps a most-recent-first list of strings for a ComboBox and saves every slot through
' clsSettings under sRegParam plus its index. New text goes to the front, later copies of the same
' text are blanked, and the box is refilled. The array is then rewritten from the box so both hold
' the same order. bNotComboChanged is raised around each change the code makes to the box, so the
' caller's change handler can ignore them.
Option Strict On
Option Explicit On 

Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class clsComboBoxList
    Dim oSett As New clsSettings

    Sub ComboBoxTextChange(ByRef sNewText As String, ByRef cb As ComboBox, ByRef arrItems() As String, _
                ByRef sRegParam As String, ByRef bNotComboChanged As Boolean)
        ' Shifting down drops the last slot. For example, {"a","b","c"} with new text "B" becomes
        ' {"B","a","b"}, and RemoveRepeatItems then makes it {"B","a",""}.
        For i As Int32 = arrItems.GetUpperBound(0) To 1 Step -1
            arrItems(i) = arrItems(i - 1)
        Next
        arrItems(0) = sNewText

        RemoveRepeatItems(arrItems)

        cb.Items.Clear()
        ' Blank or Nothing slots are skipped. Because the box starts empty, the remaining entries
        ' are appended in order and close up toward the front.
        For i As Int32 = 0 To arrItems.GetUpperBound(0)
            If Not arrItems(i) Is Nothing AndAlso arrItems(i).Length > 0 Then
                If i > cb.Items.Count - 1 Then
                    cb.Items.Add(arrItems(i))
                Else
                    bNotComboChanged = True
                    cb.Items(i) = arrItems(i)
                    bNotComboChanged = False
                End If
            End If
        Next

        For i As Int32 = cb.Items.Count - 1 To 1 Step -1
            If cb.Items(i).ToString = "" Then cb.Items.Remove(i)
        Next

        ' Slots past the box's item count are set to "", so trailing entries are always empty
        ' strings, never Nothing.
        For i As Int32 = 0 To arrItems.GetUpperBound(0)
            If i > cb.Items.Count - 1 Then
                arrItems(i) = ""
            Else
                arrItems(i) = cb.Items(i).ToString
            End If
        Next

        bNotComboChanged = True
        cb.Text = arrItems(0)
        bNotComboChanged = False

        For i As Int32 = 0 To arrItems.GetUpperBound(0)
            oSett.SaveSett(sRegParam & i.ToString, arrItems(i))
        Next
    End Sub

    ''' <summary>
    ''' Keeps the first occurrence of each entry and blanks every later one that matches ignoring
    ''' case under the current culture. The array length never changes.
    ''' </summary>
    Sub RemoveRepeatItems(ByRef arrItem() As String)
        'проверка на повтор папки
        Dim iUBound As Int32 = arrItem.GetUpperBound(0)
        For i As Int32 = 0 To iUBound
            If Not arrItem(i) Is Nothing AndAlso arrItem(i).Length > 0 Then
                For k As Int32 = i + 1 To iUBound
                    If Not arrItem(k) Is Nothing AndAlso arrItem(k).Length > 0 AndAlso arrItem(i).Equals(arrItem(k), StringComparison.CurrentCultureIgnoreCase) Then arrItem(k) = ""
                Next
            End If
        Next
    End Sub
End Class
