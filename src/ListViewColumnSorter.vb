Option Strict On
Option Explicit On 
''' <summary>
''' This class is an implementation of the 'IComparer' interface.
''' </summary>
Public Class ListViewColumnSorter
    Implements System.Collections.IComparer

    ''' <summary>
    ''' Case insensitive comparer object
    ''' </summary>
    Private ObjectCompare As New System.Collections.CaseInsensitiveComparer()

    Public Enum CompareType
        Text = 0
        Numeric = 1
    End Enum

    Private List As ListView

    ''' <summary>
    ''' Indexed by column number. A column past the end, or no array at all, is sorted as text.
    ''' </summary>
    Private sort_type() As CompareType 'one for each column

    ''' <summary>
    ''' Registers itself as both the sorter and the column-click handler, so constructing it is
    ''' enough to make the list sortable.
    ''' </summary>
    Public Sub New(ByVal List As ListView, ByVal SortType() As CompareType)
        sort_type = SortType
        Me.List = List
        AddHandler Me.List.ColumnClick, AddressOf Me.ColumnClickEvent
        Me.List.ListViewItemSorter = Me
    End Sub

    ''' <summary>
    ''' Without a sorter the list does not re-sort as items are added. ResumeSort reattaches it.
    ''' </summary>
    Public Sub SuspendSort()
        List.ListViewItemSorter = Nothing
    End Sub
    Public Sub ResumeSort()
        List.ListViewItemSorter = Me
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
               Implements System.Collections.IComparer.Compare
        ' Compare the two items
        Dim compareResult As Integer
        Dim listviewX, listviewY As System.Windows.Forms.ListViewItem
        listviewX = CType(x, ListViewItem)
        listviewY = CType(y, ListViewItem)

        'get values to compare, and see if they are numeric
        Dim s1 As String = listviewX.SubItems(ColumnToSort).Text
        Dim s2 As String = listviewY.SubItems(ColumnToSort).Text

        If IsNothing(sort_type) OrElse (ColumnToSort > sort_type.GetUpperBound(0)) Then
            'there is no sort array (not specified) or not enough data
            compareResult = ObjectCompare.Compare(s1, s2)
        Else
            ' Numeric only when both cells are numbers. For example, "9" sorts before "10"
            ' numerically but after it as text. A column mixing numbers and text falls back to
            ' text for those pairs.
            If sort_type(ColumnToSort) = CompareType.Numeric And _
                        IsNumeric(s1) And IsNumeric(s2) Then
                'both are numeric and the sort type is numeric - compare numerically
                compareResult = Double.Parse(s1).CompareTo(Double.Parse(s2))
            Else
                'at least one is not numeric or the sort type is not numeric
                'compare as strings
                compareResult = ObjectCompare.Compare(s1, s2)
            End If
        End If

        ' Calculate correct return value based on object comparison
        If OrderOfSort = Windows.Forms.SortOrder.Ascending Then
            Return compareResult
        ElseIf OrderOfSort = Windows.Forms.SortOrder.Descending Then
            Return -compareResult
        Else
            ' With no order set, every pair compares equal.
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Specifies the column to be sorted
    ''' </summary>
    Private ColumnToSort As Integer = 0
    Public Property SortColumn() As Integer
        Set(ByVal Value As Integer)
            ColumnToSort = Value
        End Set
        Get
            SortColumn = ColumnToSort
        End Get
    End Property
    ''' <summary>
    ''' Specifies the order in which to sort (i.e. 'Ascending').
    ''' </summary>
    Private OrderOfSort As System.Windows.Forms.SortOrder = SortOrder.None
    Public Property Order() As System.Windows.Forms.SortOrder
        Set(ByVal Value As System.Windows.Forms.SortOrder)
            OrderOfSort = Value
        End Set
        Get
            Order = OrderOfSort
        End Get
    End Property

    Private Sub ColumnClickEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)

        Dim myListView As System.Windows.Forms.ListView
        Dim myListViewColumnSorter As ListViewColumnSorter

        ' Determine whether the column is the same as the last column clicked.
        myListView = CType(sender, ListView)
        ' The handler belongs to this sorter, which is read here even while SuspendSort has
        ' detached it from the list.
        myListViewColumnSorter = Me

        ' Clicking the sorted column again toggles direction. From None, the first click gives
        ' Ascending.
        If e.Column = myListViewColumnSorter.SortColumn Then
            ' Reverse the current sort direction for this column.
            If myListViewColumnSorter.Order = SortOrder.Ascending Then
                myListViewColumnSorter.Order = SortOrder.Descending
            Else
                myListViewColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            myListViewColumnSorter.SortColumn = e.Column
            ' A newly chosen column always starts ascending.
            myListViewColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        myListView.Sort()
    End Sub
End Class
