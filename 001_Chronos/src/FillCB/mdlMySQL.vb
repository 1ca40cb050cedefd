' Fills WinForms ComboBoxes with choice lists and binds them. Most fillers follow the same steps.
' They get their rows from a job collection, a per-company query or a small table built in code.
' They can put a blank entry first, then set DisplayMember and ValueMember, assign DataSource and
' widen the drop-down. They return the bound list so the caller can look up the selected row. The
' company-based fillers substitute CurrentUser.CompanyID when 0 is passed. InstalledPrinters
' differs: it adds printer names directly to Items and preselects one.
Imports System.Drawing.Printing
Imports Base.Extensions

Namespace FillCB
Module mdlMySQL

    ''' <summary>
    ''' Loads the jobs of the given company and hands them to the overload below, which does the
    ''' binding.
    ''' </summary>
    Public Function Taetigkeit(ByRef cBox As ComboBox, ByVal intCompany As Integer, Optional ByVal bWithEmptyCell As Boolean = True) As JobCollection
        Dim myJobs As JobCollection = Job.ByCompany(intCompany)
        Taetigkeit(cBox, myJobs, bWithEmptyCell)
        Return myJobs
    End Function

    ''' <summary>
    ''' The blank Job is inserted into the passed collection itself. Binding the same collection
    ''' twice with bWithEmptyCell therefore puts two blank entries at the top.
    ''' </summary>
    Public Function Taetigkeit(ByRef cBox As ComboBox, ByVal myJobs As JobCollection, Optional ByVal bWithEmptyCell As Boolean = True) As JobCollection
        If bWithEmptyCell Then
            Dim emptyJob As New Job
            myJobs.Jobs.Insert(0, emptyJob)
        End If
        cBox.DisplayMember = "Name"
        cBox.ValueMember = "Id"
        cBox.DataSource = myJobs.Jobs
        cBox.AutosizeDropDownWidth()
        Return myJobs
    End Function

    ''' <summary>
    ''' Same binding as Taetigkeit, but the jobs come from the company group of the given company
    ''' ID.
    ''' </summary>
    Public Function Taetigkeit_CompanyGroup(ByRef cBox As ComboBox, ByVal intCompanyId As Integer, Optional ByVal bWithEmptyCell As Boolean = True) As JobCollection
        Dim myJobs As JobCollection = Job.ByCompanyGroup(intCompanyId)
        If bWithEmptyCell Then
            Dim emptyJob As New Job
            myJobs.Jobs.Insert(0, emptyJob)
        End If
        cBox.DisplayMember = "Name"
        cBox.ValueMember = "Id"
        cBox.DataSource = myJobs.Jobs
        cBox.AutosizeDropDownWidth()
        Return myJobs
    End Function

    Public Function Funktion(ByRef cBox As ComboBox, Optional ByVal bWithEmptyCell As Boolean = True, Optional ByVal intCompany As Integer = 0) As DataTable
        If intCompany = 0 Then intCompany = CurrentUser.CompanyID
        Dim dt As DataTable = Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetFunktionen(intCompany)
        If bWithEmptyCell Then
            ' The blank row fills columns 0, 2, 6 and 10 (0, "", 0, 0). Every other column is left
            ' DBNull.
            Dim dr As DataRow = dt.NewRow
            dr(0) = 0
            dr(2) = ""
            dr(6) = 0
            dr(10) = 0
            dt.Rows.InsertAt(dr, 0)
        End If
        ' Column names are taken from the enum member names through ToString, so those names must
        ' match the query's column names exactly.
        cBox.DisplayMember = Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter.enGetFunktionen.Name.ToString()
        cBox.ValueMember = Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter.enGetFunktionen.ID.ToString()
        cBox.DataSource = dt
        cBox.AutosizeDropDownWidth()
        Return dt
    End Function

    Public Function Abteilung(ByRef cBox As ComboBox, Optional ByVal bWithEmptyCell As Boolean = True, Optional ByVal intCompany As Integer = 0) As DataTable
        If intCompany = 0 Then intCompany = CurrentUser.CompanyID
        Dim dt As DataTable = Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetAbteilungen(intCompany)
        If bWithEmptyCell Then
            Dim dr As DataRow = dt.NewRow
            dr(0) = 0
            dr(2) = ""
            dt.Rows.InsertAt(dr, 0)
        End If
        cBox.DisplayMember = "Name"
        cBox.ValueMember = "ID"
        cBox.DataSource = dt
        cBox.AutosizeDropDownWidth()
        Return dt
    End Function

    Public Sub InstalledPrinters(ByRef cBox As ComboBox, ByVal lastUsedPrinterName As String)
        ' Items cannot be changed while a DataSource is set, so the binding is removed before
        ' clearing and refilling.
        If cBox.DataSource IsNot Nothing Then cBox.DataSource = Nothing
        cBox.Items.Clear()
        Dim ps As PrinterSettings
        Dim strDefaultPrinter As String
        For Each strPrinter As String In PrinterSettings.InstalledPrinters
            cBox.Items.Add(strPrinter)
        Next
        ps = New PrinterSettings
        ' A fresh PrinterSettings holds the system default printer, which is kept as the fallback.
        strDefaultPrinter = ps.PrinterName
        If Not String.IsNullOrEmpty(lastUsedPrinterName) Then
            ps.PrinterName = lastUsedPrinterName
            ' A last-used printer that is no longer installed is replaced by the default printer.
            If Not ps.IsValid Then ps.PrinterName = strDefaultPrinter
        End If
        ' If even the default is invalid, the first listed printer is chosen. With no printers at
        ' all, nothing is selected.
        If ps.IsValid Then
            cBox.SelectedItem = ps.PrinterName
        ElseIf cBox.Items.Count > 0 Then
            cBox.SelectedIndex = 0
        End If
    End Sub

    Public Function ISTGrund(ByRef cBox As ComboBox, ByVal intCompany As Integer, ByVal bWithEmptyCell As Boolean, ByVal WithoutFullDay As Boolean, ByVal ShowInvisible As Boolean) As DataTable
        If intCompany = 0 Then intCompany = CurrentUser.CompanyID
        Dim dt As DataTable = Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetIstGruende(intCompany)
        ' The loop runs backwards so indices stay valid while rows are deleted. Column 5 equal to
        ' 1 always removes a row. Column 4 equal to 1 removes it only when WithoutFullDay is set.
        ' Column 7 equal to 0 removes it unless ShowInvisible is set. Example: with WithoutFullDay
        ' False, a row with 0, 1, 1 in columns 5, 4, 7 is kept.
        For i As Integer = dt.Rows.Count - 1 To 0 Step -1
            If CInt(dt.Rows(i)(5)) = 1 Then
                dt.Rows(i).Delete()
            ElseIf WithoutFullDay AndAlso CInt(dt.Rows(i)(4)) = 1 Then
                dt.Rows(i).Delete()
            ElseIf Not ShowInvisible AndAlso CInt(dt.Rows(i)(7)) = 0 Then
                dt.Rows(i).Delete()
            End If
        Next
        ' Commits the deletions so the deleted rows are really gone before the blank row is
        ' inserted at index 0 and the table is bound.
        dt.AcceptChanges()
        If bWithEmptyCell Then
            Dim dr As DataRow = dt.NewRow
            dr(0) = 0
            dr(1) = ""
            dr(2) = ""
            dt.Rows.InsertAt(dr, 0)
        End If
        cBox.DisplayMember = "Name"
        cBox.ValueMember = "ID"
        cBox.DataSource = dt
        cBox.AutosizeDropDownWidth()
        Return dt
    End Function

    Public Function Anrede(ByRef cBox As ComboBox, Optional ByVal bWithEmptyCell As Boolean = True) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        ' Fixed list: ID 1 and ID 2. The blank row uses 0.
        dt.Rows.Add(1, "Frau")
        dt.Rows.Add(2, "Herr")
        If bWithEmptyCell Then
            Dim dr As DataRow = dt.NewRow
            dr(0) = 0
            dr(1) = ""
            dt.Rows.InsertAt(dr, 0)
        End If
        cBox.DisplayMember = "Name"
        cBox.ValueMember = "ID"
        cBox.DataSource = dt
        cBox.AutosizeDropDownWidth()
        Return dt
    End Function

    Public Function RefPoint(ByRef cBox As ComboBox, Optional ByVal bWithEmptyCell As Boolean = True) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        ' The IDs are minutes and match enRefPoint. The optional first row, 0 "keinen",
        ' corresponds to None.
        dt.Rows.Add(15, "Viertelstündlich")
        dt.Rows.Add(30, "Halbstündlich")
        dt.Rows.Add(60, "Stündlich")
        If bWithEmptyCell Then
            Dim dr As DataRow = dt.NewRow
            dr(0) = 0
            dr(1) = "keinen"
            dt.Rows.InsertAt(dr, 0)
        End If
        cBox.DisplayMember = "Name"
        cBox.ValueMember = "ID"
        cBox.DataSource = dt
        cBox.AutosizeDropDownWidth()
        Return dt
    End Function

    Public Function Kontenreset(ByRef cBox As ComboBox, Optional ByVal bWithEmptyCell As Boolean = True) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        ' Fixed IDs 1 to 4. The blank row uses 0.
        dt.Rows.Add(1, "Nie")
        dt.Rows.Add(2, "mit Urlaubsjahr")
        dt.Rows.Add(3, "mit Kalenderjahr")
        dt.Rows.Add(4, "mit Eintrittsdatum")
        If bWithEmptyCell Then
            Dim dr As DataRow = dt.NewRow
            dr(0) = 0
            dr(1) = ""
            dt.Rows.InsertAt(dr, 0)
        End If
        cBox.DisplayMember = "Name"
        cBox.ValueMember = "ID"
        cBox.DataSource = dt
        cBox.AutosizeDropDownWidth()
        Return dt
    End Function

    Public Function RightGroupTypes(ByRef cBox As ComboBox, Optional ByVal bWithEmptyCell As Boolean = True) As DataTable
        Dim dt As DataTable = RightGroupType.User.ToDataTable()
        ' Sorting the DefaultView does not reorder the table itself. ToTable copies the rows in
        ' view order into a new table, and that copy is what gets bound. The blank row is added
        ' afterwards, so it stays on top.
        dt.DefaultView.Sort = "Desc"
        dt = dt.DefaultView.ToTable()
        If bWithEmptyCell Then
            Dim dr As DataRow = dt.NewRow
            dr(0) = 0
            dr(1) = ""
            dt.Rows.InsertAt(dr, 0)
        End If
        cBox.DisplayMember = "Desc"
        cBox.ValueMember = "ID"
        cBox.DataSource = dt
        cBox.AutosizeDropDownWidth()
        Return dt
    End Function

    Public Function MATitel(ByRef cBox As ComboBox, Optional ByVal bWithEmptyCell As Boolean = True, Optional ByVal intCompany As Integer = 0) As DataTable
        If intCompany = 0 Then intCompany = CurrentUser.CompanyID
        Dim dt As DataTable = Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetTitel(intCompany)
        If bWithEmptyCell Then
            Dim dr As DataRow = dt.NewRow
            dr(0) = 0
            dr(1) = ""
            dt.Rows.InsertAt(dr, 0)
        End If
        cBox.DisplayMember = "Name"
        cBox.ValueMember = "ID"
        cBox.DataSource = dt
        cBox.AutosizeDropDownWidth()
        Return dt
    End Function

    ''' <summary>
    ''' The caller's table is changed in place. The blank row gets 0 in column 0, the current
    ''' company in column 1 and "&lt;Leer&gt;" in column 2, while the display text is read from the
    ''' column named "Desc".
    ''' </summary>
    Public Function [Enum](ByRef cBox As ComboBox, ByVal dt As DataTable, Optional ByVal bWithEmptyCell As Boolean = True) As DataTable
        If bWithEmptyCell Then
            Dim dr As DataRow = dt.NewRow
            dr(0) = 0
            dr(1) = CurrentUser.CompanyID
            dr(2) = "<Leer>"
            dt.Rows.InsertAt(dr, 0)
        End If
        cBox.DisplayMember = "Desc"
        cBox.ValueMember = "ID"
        cBox.DataSource = dt
        cBox.DisplayMember = "Desc"
        cBox.ValueMember = "ID"
        cBox.AutosizeDropDownWidth()
        Return dt
    End Function

    ''' <summary>
    ''' The values equal the minute IDs used by RefPoint, so a selected value can be cast to this
    ''' enum directly.
    ''' </summary>
    Public Enum enRefPoint
        None = 0
        minutes15 = 15
        minutes30 = 30
        minutes60 = 60
    End Enum


End Module
End Namespace
