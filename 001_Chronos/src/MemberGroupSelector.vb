' Fills a drop-down list with an empty entry, an optional entry for creating a group and one entry
' per member group of the company, each labelled with its member count. Choosing an entry either
' opens the group dialog or loads that group's member IDs into UIDs. The selector then raises
' EditableChanged when editability flips and GroupChanged when the selected index differs from
' LastIndex. IsReloading suppresses all of this while ReloadData rebuilds the list. LastIndex = -2
' forces the next selection to report a change.
Imports Base.Extensions

Public Class MemberGroupSelector
    Inherits ComboBox

    Private Enum enData
        ID
        Name
        UIDs
    End Enum

    Public Event GroupChanged(ByVal ID As Integer, ByVal UIDs As List(Of Integer))
    Public Event EditableChanged(ByVal Editable As Boolean)

    Private prv_ReadOnly As Boolean
    Public Property [ReadOnly]() As Boolean
        Get
            Return prv_ReadOnly
        End Get
        Set(value As Boolean)
            prv_ReadOnly = value
        End Set
    End Property
    ''' <summary>
    ''' Kept between selections so EditableChanged fires only when the value actually flips.
    ''' </summary>
    Private Editable As Boolean = False

    Private prv_UIDs As List(Of Integer)
    Public ReadOnly Property UIDs As List(Of Integer)
        Get
            Return prv_UIDs
        End Get
    End Property

    Private dtData As DataTable
    ''' <summary>
    ''' Read once when the control is constructed; later company changes are not picked up.
    ''' </summary>
    Private CompanyNr As Integer = CurrentUser.CompanyID
    Private LastIndex As Integer = 1
    Private IsReloading As Boolean = True
    Public Sub New()
        Me.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Public Sub ReloadData()
        IsReloading = True
        dtData = New DataTable()
        With dtData
            .Columns.Add("ID", GetType(Integer))
            .Columns.Add("Name", GetType(String))
            .Columns.Add("MemberIDs", GetType(String))

            ' Row 0 is the empty choice. Unless ReadOnly, row 1 is the create entry with ID -1, so
            ' ReadOnly must be set before ReloadData.
            .Rows.Add(0, "", "")
            If Me.ReadOnly = False Then .Rows.Add(-1, "<neue Gruppe...>", "")
        End With
        Dim rsGroups As DataTable = Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMemberGroups(CompanyNr)
        For Each row As DataRow In rsGroups.Rows
            Dim UIDString As String = row(3).ToString 'UIDs
            Dim ListCount As Integer
            If UIDString.Length = 0 Then
                ListCount = 0
            Else
                Dim UIDsTemp As String = UIDString.Replace(";", "")
                ' Counts separators plus one: "3;7;12" has 2 semicolons, giving 3 members.
                ListCount = UIDString.Length - UIDsTemp.Length
                ListCount += 1
            End If
            Dim Displayname As String = String.Format("{0} ({1} {2})", row(2).ToString, ListCount.ToString, If(ListCount = 1, "Mitglied", "Mitglieder"))
            dtData.Rows.Add(row(0), Displayname, row(3))
        Next
        ' Binding raises selection changes, which IsReloading discards until the list is complete.
        Me.DataSource = dtData
        Me.DisplayMember = "Name"
        Me.ValueMember = "ID"
        Base.Extensions.ComboboxExtensions.AutosizeDropDownWidth(Me)
        IsReloading = False
    End Sub

    Public Sub Edit()
        ' CInt of a Nothing SelectedValue yields 0, which opens the dialog for a new group.
        StartEdit(CInt(Me.SelectedValue))
    End Sub
    Private Sub StartEdit(ByVal ID As Integer)
        Dim w As New frmMemberGroup(ID)
        w.CompanyId = CompanyNr
        Select Case w.ShowDialog(Me)
            Case DialogResult.OK
                ' -2 matches no index, so selecting the saved group on the next line raises
                ' GroupChanged.
                LastIndex = -2
                ReloadData()
                Me.SelectedValue = w.ID
            Case DialogResult.Abort
                LastIndex = -2
                ' IsReloading swallows the reload's own selection change, so the empty group, which
                ' is not editable, is reported here.
                ReloadData()
                prv_UIDs = Nothing
                Editable = False
                RaiseEvent EditableChanged(Editable)
                RaiseEvent GroupChanged(0, prv_UIDs)
            Case Else
                Dim idx As Integer = LastIndex
                Select Case idx
                    ' With the list editable, index 1 is the create entry; restoring it would
                    ' reopen the dialog, so the empty entry is selected instead.
                    Case = 1
                        Me.SelectedIndex = 0
                    Case <= -1, >= Me.Items.Count
                        Me.SelectedIndex = 0
                    Case Else
                        Me.SelectedIndex = LastIndex
                End Select
                Exit Sub
        End Select
    End Sub

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        ' The base call is skipped too, so outside listeners see no SelectedIndexChanged during a
        ' reload.
        If IsReloading = True Then Exit Sub
        MyBase.OnSelectedIndexChanged(e)
        Dim OldEditable As Boolean = Editable
        Dim RaiseGroupChanged As Boolean = False
        If Me.SelectedValue IsNot Nothing Then
            Dim ID As Integer = CInt(Me.SelectedValue)
            Select Case ID
                Case = -1
                    'Neu eingeben
                    StartEdit(0)
                    ' A real group selected by the dialog has already been handled by the nested call.
                    If Me.SelectedValue IsNot Nothing AndAlso CInt(Me.SelectedValue) > 0 Then Exit Sub
                    Editable = False
                Case = 0
                    prv_UIDs = Nothing
                    ' Index 0 is the empty entry, so this reports a change only when coming from
                    ' another entry or after LastIndex was set to -2.
                    If LastIndex <> 0 Then RaiseGroupChanged = True
                    Editable = False
                Case Else
                    Dim row As DataRowView = DirectCast(SelectedItem, DataRowView)
                    Dim MemberIDs As String = row(2).ToString
                    prv_UIDs = MemberIDs.ToListOfInt
                    ' ToListOfInt converts the stored MemberIDs string into the list returned by
                    ' UIDs.
                    If LastIndex <> Me.SelectedIndex Then RaiseGroupChanged = True
                    Editable = True
            End Select
            ' ReadOnly overrides every case, so a read-only selector never reports itself
            ' editable.
            If Me.ReadOnly = True Then Editable = False
            If OldEditable <> Editable Then
                RaiseEvent EditableChanged(Editable)
            End If
            If RaiseGroupChanged = True Then RaiseEvent GroupChanged(ID, UIDs)
            ' Recorded after the events, so the next change is compared with this selection.
            LastIndex = Me.SelectedIndex
        End If
    End Sub

End Class
