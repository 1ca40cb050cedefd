''' <summary>
''' ComboBox whose drop-down is a list of check boxes (items are CCBoxItem: Name shown, Value kept).
''' The box shows the checked names joined by ValueSeparator; each change of the ticks changes Text,
''' so TextChanged is the event that reports it. CreateFilter makes a DataView row filter from the
''' checked values.
''' </summary>
Public Class CheckedComboBox
    Inherits ComboBox

    Private ReadOnly lstItems As New CheckedListBox With {.BorderStyle = BorderStyle.None, .IntegralHeight = False}
    Private ReadOnly ddItems As New ToolStripDropDown With {.Padding = Padding.Empty}

    Public Property ValueSeparator As String = ", "
    ''' <summary>Column of the filtered table that holds the values (e.g. FunktionID).</summary>
    Public Property FilterColumnName As String

    Public Sub New()
        ddItems.Items.Add(New ToolStripControlHost(lstItems) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False})
        AddHandler lstItems.ItemCheck, AddressOf lstItems_ItemCheck
    End Sub

#Region "List"
    ''' <summary>The entries of the drop-down list (not those of the ComboBox itself, which stays empty).</summary>
    Public Shadows ReadOnly Property Items As CheckedListBox.ObjectCollection
        Get
            Return lstItems.Items
        End Get
    End Property

    Public Shadows Property DisplayMember As String
        Get
            Return lstItems.DisplayMember
        End Get
        Set(value As String)
            lstItems.DisplayMember = value
        End Set
    End Property

    ''' <summary>
    ''' A DataTable fills the list with its rows: value from the first column, name from the
    ''' DisplayMember column (Name if none), every entry checked.
    ''' </summary>
    Public Shadows Property DataSource As Object
        Get
            Return prv_DataSource
        End Get
        Set(value As Object)
            prv_DataSource = value
            Dim dt As DataTable = TryCast(value, DataTable)
            lstItems.Items.Clear()
            If dt Is Nothing Then Exit Property
            Dim nameCol As String = If(String.IsNullOrEmpty(DisplayMember) OrElse Not dt.Columns.Contains(DisplayMember), "Name", DisplayMember)
            For Each row As DataRow In dt.Rows
                If row.RowState = DataRowState.Deleted Then Continue For
                lstItems.Items.Add(New CCBoxItem(row(nameCol).ToString, CInt(row(0))), True)
            Next
            ShowCheckedNames()
        End Set
    End Property
    Private prv_DataSource As Object

    Public Property CheckOnClick As Boolean
        Get
            Return lstItems.CheckOnClick
        End Get
        Set(value As Boolean)
            lstItems.CheckOnClick = value
        End Set
    End Property

    Public ReadOnly Property CheckedItems As CheckedListBox.CheckedItemCollection
        Get
            Return lstItems.CheckedItems
        End Get
    End Property

    Public Sub SetItemChecked(index As Integer, value As Boolean)
        lstItems.SetItemChecked(index, value)
    End Sub

    Public Sub CheckAllItems()
        SetAll(Function(v) True)
    End Sub

    Public Sub UncheckAllItems()
        SetAll(Function(v) False)
    End Sub

    ''' <summary>Checks exactly the entries whose value is in the list.</summary>
    Public Sub SetCheckedValues(values As List(Of Integer))
        SetAll(Function(v) values.Contains(v))
    End Sub

    ''' <summary>Unchecks exactly the entries whose value is in the list, all others are checked.</summary>
    Public Sub SetUncheckedValues(values As List(Of Integer))
        SetAll(Function(v) Not values.Contains(v))
    End Sub

    Private Sub SetAll(isChecked As Func(Of Integer, Boolean))
        For i As Integer = 0 To lstItems.Items.Count - 1
            Dim check As Boolean = isChecked(DirectCast(lstItems.Items(i), CCBoxItem).Value)
            If lstItems.GetItemChecked(i) <> check Then lstItems.SetItemChecked(i, check)
        Next
    End Sub

    Public Function GetCheckedItems() As List(Of CCBoxItem)
        Return lstItems.Items.Cast(Of CCBoxItem).Where(Function(item, i) If(prv_PendingCheck IsNot Nothing AndAlso i = prv_PendingCheck.Index, prv_PendingCheck.NewValue = CheckState.Checked, lstItems.GetItemChecked(i))).ToList
    End Function

    Public Function GetCheckedValues() As List(Of Integer)
        Return GetCheckedItems.Select(Function(i) i.Value).ToList
    End Function

    Public Function GetUncheckedValues() As List(Of Integer)
        Return lstItems.Items.Cast(Of CCBoxItem).Except(GetCheckedItems).Select(Function(i) i.Value).ToList
    End Function

    Public Function GetCheckedNames() As List(Of String)
        Return GetCheckedItems.Select(Function(i) i.Name).ToList
    End Function

    ''' <summary>True if an entry with this value is checked.</summary>
    Public Function GetValueChecked(value As Integer) As Boolean
        Return GetCheckedItems.Any(Function(i) i.Value = value)
    End Function

    ''' <summary>
    ''' Row filter on FilterColumnName, e.g. "[FunktionID] IN (1, 4)"; nothing checked lets no row pass.
    ''' </summary>
    Public Function CreateFilter() As String
        Return CreateFilter(FilterColumnName)
    End Function

    Public Function CreateFilter(ColName As String) As String
        Dim values As List(Of Integer) = GetCheckedValues()
        If values.Count = 0 Then Return "1 = 0"
        Return String.Format("[{0}] IN ({1})", ColName, String.Join(", ", values))
    End Function
#End Region

#Region "Drop-down"
    ''' <summary>
    ''' The ComboBox's own list (DropDownHeight 1 in the designers) is closed at once and the
    ''' check list shown below the box instead.
    ''' </summary>
    Protected Overrides Sub OnDropDown(e As EventArgs)
        MyBase.OnDropDown(e)
        BeginInvoke(New MethodInvoker(AddressOf ShowList))
    End Sub

    Private Sub ShowList()
        DroppedDown = False
        Dim rows As Integer = Math.Max(1, Math.Min(MaxDropDownItems, lstItems.Items.Count))
        lstItems.Font = Font
        Dim w As Integer = Math.Max(Width, DropDownWidth)
        Dim h As Integer = rows * lstItems.ItemHeight + 4
        lstItems.Size = New Size(w, h)
        ddItems.Items(0).Size = lstItems.Size
        ddItems.Show(Me, 0, Height)
        ' Mono leaves the hosted list where an earlier layout put it.
        lstItems.Location = Point.Empty
        lstItems.Focus()
    End Sub

    ''' <summary>
    ''' ItemCheck comes before the tick changes, so GetCheckedItems counts the entry with its new
    ''' state while the text is shown and TextChanged reports the change.
    ''' </summary>
    Private Sub lstItems_ItemCheck(sender As Object, e As ItemCheckEventArgs)
        prv_PendingCheck = e
        ShowCheckedNames()
        prv_PendingCheck = Nothing
    End Sub
    Private prv_PendingCheck As ItemCheckEventArgs

    Private Sub ShowCheckedNames()
        Text = String.Join(ValueSeparator, GetCheckedItems.Select(Function(item) lstItems.GetItemText(item)))
    End Sub
#End Region

End Class
