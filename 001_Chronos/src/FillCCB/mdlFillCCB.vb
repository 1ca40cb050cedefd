Imports Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter

Namespace FillCCB
Module mdlFillCCB
    ''' <summary>
    ''' Loads the current company's departments sorted by name, optionally puts an "&lt;Leer&gt;"
    ''' entry with ID 0 first, and fills the box with every entry checked; the returned table's row
    ''' order matches the item order.
    ''' </summary>
    Public Function Departments(ByRef ccbBox As CheckedComboBox, Optional bWithEmptyCell As Boolean = True) As DataTable
        Dim dt As DataTable = GetAbteilungen(CurrentUser.CompanyID)

        dt.DefaultView.Sort = enGetAbteilungen.Name.ToString
        ' Sorting DefaultView alone does not reorder dt.Rows; ToTable creates the sorted copy that
        ' the loop reads.
        dt = dt.DefaultView.ToTable

        If bWithEmptyCell Then
            Dim row As DataRow = dt.NewRow
            row.Item(0) = 0
            row.Item(1) = CurrentUser.CompanyID
            row.Item(2) = "<Leer>"
            ' Inserted after sorting, so the empty entry stays first.
            dt.Rows.InsertAt(row, 0)
        End If

        ccbBox.DisplayMember = "Name"
        ccbBox.MaxDropDownItems = 10
        ccbBox.ValueSeparator = ", "

        With ccbBox
            .Items.Clear()

            Dim i = 0
            For Each row As DataRow In dt.Rows
                ccbBox.Items.Add(New CCBoxItem(row.Item(2).ToString, CInt(row.Item(0))))
                ' i tracks the index of the item just added, which holds because Items was cleared
                ' first.
                ccbBox.SetItemChecked(i, True)
                i += 1
            Next
        End With

        Return dt
    End Function


    Public Function Functions(ByRef ccbBox As CheckedComboBox, Optional bWithEmptyCell As Boolean = True) As DataTable
        Dim dt As DataTable = GetFunktionen(CurrentUser.CompanyID)

        dt.DefaultView.Sort = enGetFunktionen.Name.ToString
        dt = dt.DefaultView.ToTable

        If bWithEmptyCell Then
            Dim row As DataRow = dt.NewRow
            row.Item(0) = 0 'ID
            ' Columns 6 and 10 also get 0 here, unlike in the department row; columns that are not
            ' set stay DBNull.
            row.Item(6) = 0
            row.Item(2) = "<Leer>"
            row.Item(10) = 0

            dt.Rows.InsertAt(row, 0)
        End If

        ccbBox.DisplayMember = enGetFunktionen.Name.ToString
        ccbBox.MaxDropDownItems = 10
        ccbBox.ValueSeparator = ", "

        ' The overload does the filling, so the caller gets back the same sorted table that backs
        ' the items.
        Functions(ccbBox, dt)

        Return dt
    End Function

    Public Sub Functions(ByRef ccbBox As CheckedComboBox, ByVal dt As DataTable)
        With ccbBox
            .Items.Clear()

            Dim i = 0
            For Each row As DataRow In dt.Rows
                ccbBox.Items.Add(New CCBoxItem(row.Item(2).ToString(), CInt(row.Item(0))))
                ccbBox.SetItemChecked(i, True)
                i += 1
            Next
        End With
    End Sub


    ''' <summary>
    ''' Füllt CheckedComboBox mit einem Datatable
    ''' </summary>
    ''' <param name="ccbBox">Control zum eintragen der Daten</param>
    ''' <param name="dt">Datatable mit Daten</param>
    ''' <param name="DisplayMember">Enthält DisplayMember = Spalte 1(Name), 2(Desc)</param>
    ''' <param name="bWithEmptyCell">Bestimmt ob leerer Eintrag vorhanden sein soll</param>
    Public Function [Enum](ByRef ccbBox As CheckedComboBox, ByVal dt As DataTable, ByVal DisplayMember As CheckedComboboxDisplayMemer, Optional bWithEmptyCell As Boolean = True) As DataTable
        ' The row is inserted into the caller's own table, so the returned DataTable is the same
        ' object that was passed in.
        If bWithEmptyCell Then
            Dim row As DataRow = dt.NewRow
            row.Item(0) = 0 'ID
            row.Item(1) = CurrentUser.CompanyID
            row.Item(2) = "<Leer>"
            dt.Rows.InsertAt(row, 0)
        End If

        ccbBox.DisplayMember = "Name"
        ccbBox.MaxDropDownItems = 10
        ccbBox.ValueSeparator = ", "

        ccbBox.Items.Clear()

        Dim i = 0
        For Each row As DataRow In dt.Rows
            ' DisplayMember is used as a column index: Name reads column 1 and Desc reads column
            ' 2, while column 0 always supplies the ID.
            ccbBox.Items.Add(New CCBoxItem(row.Item(DisplayMember).ToString(), CInt(row.Item(0))))
            ccbBox.SetItemChecked(i, True)
            i += 1
        Next

        Return dt
    End Function


    Public Enum CheckedComboboxDisplayMemer
        Name = 1
        Desc = 2
    End Enum


End Module
End Namespace
