''' <summary>
''' Orders ListView rows by the text of one sub-item column, ascending or descending as fixed at
''' construction. Missing sub-items count as empty text, and column 1's text is rearranged before
''' comparing.
''' </summary>
Class ListViewComparer
    Implements System.Collections.IComparer

    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder

    Public Sub New(ByVal column_number As Integer, _
     ByVal sort_order As SortOrder)
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    ' Compare the items in the appropriate column
    ' for objects x and y.
    Public Function Compare(ByVal x As Object, ByVal y As Object) _
     As Integer Implements System.Collections.IComparer.Compare

        Dim item_x As System.Windows.Forms.ListViewItem = x
        Dim item_y As System.Windows.Forms.ListViewItem = y

        ' Get the sub-item values.
        Dim string_x As String
        ' A row with too few sub-items compares as empty text instead of indexing past the end.
        If item_x.SubItems.Count <= m_ColumnNumber Then
            string_x = ""
        Else
            string_x = item_x.SubItems(m_ColumnNumber).Text
        End If
        Dim string_y As String
        If item_y.SubItems.Count <= m_ColumnNumber Then
            string_y = ""
        Else
            string_y = item_y.SubItems(m_ColumnNumber).Text
        End If

        If m_ColumnNumber = 1 Then
            ' Characters 7–10, 4–5 and 1–2 are joined with slashes, so "ab/cd/efgh" becomes
            ' "efgh/cd/ab" and the last four characters lead the comparison.
            string_x = Mid(string_x, 7, 4) + "/" + Mid(string_x, 4, 2) + "/" + Mid(string_x, 1, 2)
            string_y = Mid(string_y, 7, 4) + "/" + Mid(string_y, 4, 2) + "/" + Mid(string_y, 1, 2)
        End If

        ' Compare them.
        If m_SortOrder = SortOrder.Ascending Then
            Return String.Compare(string_x, string_y)
        Else
            ' Any order other than Ascending, including None, swaps the arguments and so sorts
            ' descending.
            Return String.Compare(string_y, string_x)
        End If
    End Function
End Class
