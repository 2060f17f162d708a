' Sorts ListView items by the text of one subitem column, ascending or descending, either as text
' or as numbers. The column, order and mode are fixed when the comparer is built and read on every
' Compare call, so a different sort needs a new comparer.
Imports System


Public Class cls_ListViewComparer
    Implements IComparer
    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder
    Private m_CompareAsNumber As Boolean

    ''' <summary>
    ''' column_number indexes SubItems, where index 0 is the item's own text.
    ''' </summary>
    Public Sub New(ByVal column_number As Integer, ByVal sort_order _
            As SortOrder, ByVal compareAsNumber As Boolean)
        Try
            m_ColumnNumber = column_number
            m_SortOrder = sort_order
            m_CompareAsNumber = compareAsNumber
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ' Compare the items in the appropriate SubItem
    ' for the object type.
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Try
            Dim item_x As ListViewItem = CType(x, ListViewItem)
            Dim item_y As ListViewItem = CType(y, ListViewItem)

            Dim string_x As String
            Dim string_y As String
            ' An item with too few subitems compares as an empty string in that column.
            If item_x.SubItems.Count <= m_ColumnNumber Then
                string_x = ""
            Else
                string_x = item_x.SubItems(m_ColumnNumber).Text
            End If
            If item_y.SubItems.Count <= m_ColumnNumber Then
                string_y = ""
            Else
                string_y = item_y.SubItems(m_ColumnNumber).Text
            End If

            If Not m_CompareAsNumber Then
                ' Compare the two items as text.
                If m_SortOrder = SortOrder.Ascending Then
                    ' String.Compare follows the current culture, and descending order is made by
                    ' swapping the arguments.
                    Return String.Compare(string_x, string_y)
                Else
                    Return String.Compare(string_y, string_x)
                End If
            Else
                ' Compare the two items as numbers.
                Dim numeric_x As Boolean = IsNumeric(string_x)
                Dim numeric_y As Boolean = IsNumeric(string_y)
                If Not (numeric_x AndAlso numeric_y) Then
                    ' Empty or non-numeric cells sort before numbers, and among themselves as text.
                    Dim result As Integer
                    If numeric_x <> numeric_y Then
                        ' Example: comparing "" with "5" ascending gives -1, so the empty cell
                        ' comes first; descending returns 1.
                        result = If(numeric_x, 1, -1)
                    Else
                        ' Math.Sign keeps the text result at -1, 0 or 1, so negating it for
                        ' descending order cannot overflow.
                        result = Math.Sign(String.Compare(string_x, string_y))
                    End If
                    If m_SortOrder = SortOrder.Ascending Then
                        Return result
                    Else
                        Return -result
                    End If
                End If
                ' Both strings passed IsNumeric, so they compare by value: "9" sorts before "10"
                ' ascending, unlike in text order.
                If m_SortOrder = SortOrder.Ascending Then
                    ' Parsing follows the current culture.
                    If CDbl(string_x) > CDbl(string_y) Then
                        Return 1
                    ElseIf CDbl(string_x) = CDbl(string_y) Then
                        Return 0
                    ElseIf CDbl(string_x) < CDbl(string_y) Then
                        Return -1
                    End If
                Else
                    If CDbl(string_y) > CDbl(string_x) Then
                        Return 1
                    ElseIf CDbl(string_y) = CDbl(string_x) Then
                        Return 0
                    ElseIf CDbl(string_y) < CDbl(string_x) Then
                        Return -1
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        ' Reached after a logged exception, for example when x or y is not a ListViewItem, and the
        ' pair is then treated as equal.
        Return 0
    End Function

End Class
