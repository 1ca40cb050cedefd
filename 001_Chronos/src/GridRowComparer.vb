''' <summary>
''' Sorts DataGridView rows through DataGridView.Sort(IComparer), which works only while the grid
''' has no DataSource.
''' </summary>
Public Class GridRowComparer
    Implements IComparer
    'This custom comparer uses a private field called ColumnID (may hold up to 5 ColumnIDs, e.g. [0] to [4])
    'to compare two data grid rows. 
    'When we instantiate this class, we'll decide on which information we're gonna sort against, e.g. if we want 
    'to sort the data grid based on the "Title" column or perhaps if we want to sort on "Name"
    'Unused entries stay -1.
    Private ColumnID() As Integer = {-1, -1, -1, -1, -1}

    'Define the class constructors here
    Public Sub New(ByVal intColumnID1 As Integer)
        ' Column indexes are not checked here; one outside the grid's columns throws inside
        ' Compare.
        ColumnID(0) = intColumnID1
    End Sub
    Public Sub New(ByVal intColumnID1 As Integer, ByVal intColumnID2 As Integer)
        ColumnID(0) = intColumnID1
        ColumnID(1) = intColumnID2
    End Sub
    Public Sub New(ByVal intColumnID1 As Integer, ByVal intColumnID2 As Integer, ByVal intColumnID3 As Integer)
        ColumnID(0) = intColumnID1
        ColumnID(1) = intColumnID2
        ColumnID(2) = intColumnID3
    End Sub
    Public Sub New(ByVal intColumnID1 As Integer, ByVal intColumnID2 As Integer, ByVal intColumnID3 As Integer, ByVal intColumnID4 As Integer)
        ColumnID(0) = intColumnID1
        ColumnID(1) = intColumnID2
        ColumnID(2) = intColumnID3
        ColumnID(3) = intColumnID4
    End Sub
    Public Sub New(ByVal intColumnID1 As Integer, ByVal intColumnID2 As Integer, ByVal intColumnID3 As Integer, ByVal intColumnID4 As Integer, ByVal intColumnID5 As Integer)
        ColumnID(0) = intColumnID1
        ColumnID(1) = intColumnID2
        ColumnID(2) = intColumnID3
        ColumnID(3) = intColumnID4
        ColumnID(4) = intColumnID5
    End Sub

    '********************************************************************************
    'Custom compare using text comparision for two rows
    Private Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        'compare def: x <=> y
        '<0  if x is before  y
        '>0  if x is after   y
        '0   if equal in all sort columns

        Dim FirstIsb4 As Integer
        Dim DataGridViewRow1 As DataGridViewRow 'our first compare value
        Dim DataGridViewRow2 As DataGridViewRow 'our second compare value
        Dim MyText1 As String 'value holding text in our first row
        Dim MyText2 As String 'value holding text in our second row
        Dim i As Integer

        'Cast values
        DataGridViewRow1 = x
        DataGridViewRow2 = y

        'Make sure we don't have any null strings
        MyText1 = String.Empty
        MyText2 = String.Empty

        ' Columns are compared in order until one differs. The first -1 ends the list, so any
        ' index after a -1 is ignored.
        For i = 0 To ColumnID.GetUpperBound(0)
            If ColumnID(i) > -1 Then
                'compare the values of both rows in the column of interest
                'Nothing and DBNull are treated as empty text
                If DataGridViewRow1.Cells(ColumnID(i)).Value IsNot Nothing AndAlso Not (IsDBNull(DataGridViewRow1.Cells(ColumnID(i)).Value)) Then
                    MyText1 = DataGridViewRow1.Cells(ColumnID(i)).Value.ToString()
                Else
                    MyText1 = ""
                End If
                If DataGridViewRow2.Cells(ColumnID(i)).Value IsNot Nothing AndAlso Not (IsDBNull(DataGridViewRow2.Cells(ColumnID(i)).Value)) Then
                    MyText2 = DataGridViewRow2.Cells(ColumnID(i)).Value.ToString()
                Else
                    MyText2 = ""
                End If

                ' String.CompareTo compares by the current culture. If the first column is -1,
                ' FirstIsb4 keeps its default of 0 and all rows compare equal.
                FirstIsb4 = MyText1.CompareTo(MyText2)
                If FirstIsb4 <> 0 Then
                    Return FirstIsb4
                End If
            Else
                'no more valid column index follow!
                Exit For
            End If
        Next
        'since there is no further sort criteria, result will be left unchanged
        Return FirstIsb4
        End Function

End Class
