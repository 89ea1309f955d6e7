''' <summary>
''' Locates row in datatable with given column value; Returns values from other columns in same row
''' </summary>
''' <remarks>
''' <ul><li>Search string must be well formatted string for expression parameter in datatable.select method</li>
''' <li>At simplest level, matchs search string like "firstname = 'Mary'"</li>
''' <li>Match or matches will always be on the column that is sorted first in the table</li>
''' </ul>
''' </remarks>
Public Class clsRowFinder
    ''' <summary>
    ''' Table, SearchString and IndexCol must all be set before FindMatches.
    ''' </summary>
    Private strFilter As String
    Private tblDataTable As DataTable
    Private strIndexColName As String

    Public Sub New()
    End Sub

    Public Property Table() As DataTable
        Get
            Return tblDataTable
        End Get
        Set(ByVal Value As DataTable)
            tblDataTable = Value
        End Set
    End Property
    ''' <summary>
    ''' Filter string in form that it can be used for filtering dataview
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SearchString() As String
        Get
            Return strFilter
        End Get
        Set(ByVal Value As String)
            strFilter = Value
        End Set
    End Property
    Public Property IndexCol() As String
        Get
            Return strIndexColName
        End Get
        Set(ByVal Value As String)
            strIndexColName = Value
        End Set
    End Property
    ''' <summary>
    ''' Sorts data view by column that contains the index; finds data view row index based on sort on which skip filter based on filter string; Reads values into string matrx an then back into long array
    ''' </summary>
    ''' <remarks>
    ''' <ul><li>You pick the preset column that the search string applies to by setting the strIndexColName property</li>
    ''' <li>FindMatches then sorts the dataview by this column; skip filters the dataview and stores the index of this view in a long array</li></ul>
    ''' </remarks>
    Public Function FindMatches() As Long()

        Dim dvwDataView As DataView
        Dim alngMatches() As Long

        dvwDataView = New DataView
        dvwDataView.Table = tblDataTable
        ' The string must use DataView RowFilter syntax; an invalid expression raises an exception
        ' here.
        dvwDataView.RowFilter = strFilter

        Dim alngRows As Long
        Dim drowv As DataRowView
        Dim i As Long
        Dim straMatches() As String
        Dim achrSearch(0) As Object

        ' With no match the array stays unallocated and Nothing is returned, not an empty array.
        If dvwDataView.Count > 0 Then
            alngRows = dvwDataView.Count
            ReDim straMatches(alngRows - 1)
            For i = 0 To alngRows - 1
                drowv = dvwDataView.Item(CInt(i))
                ' Index values are read as strings; a DBNull value cannot be cast and throws.
                straMatches(i) = CType(drowv(strIndexColName), String)
            Next
            ReDim alngMatches(alngRows - 1)
            ' Clearing the filter makes Find return positions in the whole table sorted by
            ' IndexCol, not in Rows order.
            dvwDataView.RowFilter = ""
            dvwDataView.Sort = strIndexColName
            For i = 0 To alngRows - 1
                achrSearch(0) = straMatches(i)
                ' With duplicate index values Find returns one of the equal rows, so several
                ' matches may share a position.
                alngMatches(i) = dvwDataView.Find(achrSearch)
            Next
        End If
        Return alngMatches

    End Function
End Class
