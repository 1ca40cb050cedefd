' A user control that keeps a chosen set of members (ID, first name, last name) in an in-memory
' table bound to a grid. It tracks unsaved edits through the table's row states. On load it raises
' LoadingUserData so the host can cancel, then loads the company's full member list as the lookup
' source. CSVUserIDs and SetSelected replace the selection and accept it as the new baseline. The
' add button merges a dialog's result without accepting, and DataChanged reports HasChanges after
' each step.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.CompilerServices
Imports Base
Imports Base.Extensions

Public Class MemberListV2
#Region "Declaration"
    Public Event DataChanged(ByVal UnsavedChanges As Boolean)
    Public Event LoadingUserData(ByVal e As CancelEventArgs)
    Public FilterByRight As Integer = 0
    ''' <summary>
    ''' Read once when the control is created; ReloadData loads nothing while this is zero or below.
    ''' </summary>
    Public CompanyID As Integer = CurrentUser.CompanyID
    Private dtData As DataTable = Nothing   'Alle MA laden
    Private dtSelected As DataTable = Nothing

#End Region
#Region "Interne Eigenschaften"
    Private prv_CSVUserIDs As String = String.Empty
    Public Property CSVUserIDs() As String
        Get
            ' Rebuilt from the current non-deleted rows on every read, e.g. IDs 3 and 7 give
            ' "3;7".
            prv_CSVUserIDs = GetSelected.ToDelimitedString(";")
            Return prv_CSVUserIDs
        End Get
        Set(ByVal value As String)
            prv_CSVUserIDs = value
            ' The parsed IDs become the unchanged baseline, so UnsavedChanges is False right after
            ' setting.
            SetSelected(prv_CSVUserIDs.ToListOfInt)
        End Set
    End Property
    <PropertyTab()>
    Public Property Headertext As String
        Get
            Return tslblHeader.Text
        End Get
        Set(value As String)
            tslblHeader.Text = value
        End Set
    End Property
#End Region
#Region "Kontroll-Eigenschaften"
#End Region
#Region "Kontrol-Verhalten"
        Public Sub New()
            InitializeComponent()
            tsHeader.Renderer = New ToolstripW10Renderer
            dgData.AutoGenerateColumns = False
            dtSelected = New DataTable
            ' Column order matters: GetSelected reads index 0 (ID) and GetSelectedUserNames reads
            ' index 1 (Vorname).
            dtSelected.Columns.Add(enSelected.ID.ToString, GetType(Integer))
            dtSelected.Columns.Add(enSelected.Vorname.ToString, GetType(String))
            dtSelected.Columns.Add(enSelected.Nachname.ToString, GetType(String))
            dgData.DataSource = dtSelected
        End Sub
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Dim CancelArgs As New CancelEventArgs
        RaiseEvent LoadingUserData(CancelArgs)
        ' A cancelled load leaves dtData Nothing; SetValues retries the load when values are first
        ' set.
        If CancelArgs.Cancel = True Then Exit Sub
        If dtData Is Nothing Then ReloadData()
    End Sub
    Private Enum enSelected
        ID
        Vorname
        Nachname
    End Enum
#End Region
    Public Sub AutoResizeColumns()
        dgData.AutoResizeColumns()
    End Sub
    Public Sub AcceptChanges()
        dtSelected.AcceptChanges()
        RaiseEvent DataChanged(UnsavedChanges)
    End Sub
    Public Sub RejectChanges()
        dtSelected.RejectChanges()
        RaiseEvent DataChanged(UnsavedChanges)
    End Sub
    Public Function GetSelected() As List(Of Integer)
        Dim rv As New List(Of Integer)
        For Each row As DataRow In dtSelected.Rows
            ' Deleted rows stay in Rows until changes are accepted, and reading their current
            ' values throws, so they are skipped.
            If row.RowState <> DataRowState.Deleted Then
                rv.Add(DirectCast(row.Item(0), Integer))
            End If
        Next
        Return rv
    End Function
    Public Sub SetSelected(value As List(Of Integer))
        ' Clear drops rows outright, so SetValues finds none to restore and adds every ID fresh
        ' before the accept.
        dtSelected.Clear()
        SetValues(value)
        dtSelected.AcceptChanges()
        RaiseEvent DataChanged(UnsavedChanges)
    End Sub
    Public ReadOnly Property UnsavedChanges() As Boolean
        Get
            ' Assigns the property's implicit return variable; the value is simply the table's
            ' HasChanges.
            UnsavedChanges = dtSelected.HasChanges
            Return UnsavedChanges
        End Get
    End Property
    Public Function GetSelectedUserNames() As List(Of String)
        Dim rv As New List(Of String)
        For Each row As DataRow In dtSelected.Rows
            If row.RowState <> DataRowState.Deleted Then
                rv.Add(row.Item(1).ToString)
            End If
        Next
        Return rv
    End Function

    Private Sub SetValues(values As List(Of Integer))
        If dtData Is Nothing Then ReloadData()
        ' With an empty lookup list, the current selection is left untouched.
        If dtData.HasRows = True Then
            'Alle löschen
            For i As Integer = dtSelected.Rows.Count - 1 To 0 Step -1
                dtSelected.Rows(i).Delete()
            Next
            For Each v As Integer In values
                Dim bFound As Boolean = False
                'zuvor gelöschte wiederfinden
                For Each row As DataRow In dtSelected.Rows
                    ' Restoring the deleted original keeps it Unchanged. Example: saved {3,7},
                    ' dialog returns {7,9}: 3 stays deleted, 7 is restored, 9 is added, so
                    ' HasChanges is True.
                    If row.RowState = DataRowState.Deleted AndAlso CInt(row.Item(0, DataRowVersion.Original)) = v Then
                        row.RejectChanges()
                        bFound = True
                        Exit For
                    End If
                Next
                'sonst aus Liste hinzufügen
                If bFound = False Then
                    For Each row As DataRow In dtData.Rows
                        If DirectCast(row.Item(0), Integer) = v Then
                            ' Lookup column 2 fills Vorname and column 1 fills Nachname; IDs
                            ' absent from dtData are silently dropped.
                            dtSelected.Rows.Add(New Object() {v, row.Item(2).ToString, row.Item(1).ToString})
                            Exit For
                        End If
                    Next
                End If
            Next
        End If
    End Sub
    Private Sub ReloadData()
        If CompanyID > 0 Then
            dtData = Chronos.Query.Mitarbeiter.GetMemberListDialog(CompanyID)
        End If
    End Sub
    Private Sub tscmdAdd_Click(sender As Object, e As EventArgs) Handles tscmdAdd.Click
        Dim frmEditMember As New MemberListDialogV2(CompanyID)
        ' Prefills the dialog so it opens with the current selection.
        If GetSelected.Count > 0 Then frmEditMember.SetSelected(GetSelected)
        frmEditMember.FilterByRight = FilterByRight
        If System.Windows.Forms.DialogResult.OK = frmEditMember.ShowDialog(Me) Then
            SetValues(frmEditMember.GetSelected)
            Dim frmChanges As DataTable = dtData.GetChanges
            RaiseEvent DataChanged(UnsavedChanges)
        End If
        dgData.AutoResizeColumns()
    End Sub

    Private Sub tscmdDel_Click(sender As Object, e As EventArgs) Handles tscmdDel.Click
        If dgData.SelectedRows.Count > 0 Then
            For Each row As DataGridViewRow In dgData.SelectedRows
                dgData.Rows.Remove(row)
            Next
            ' Removing bound grid rows deletes their table rows, which HasChanges then reports.
            RaiseEvent DataChanged(UnsavedChanges)
        End If
        dgData.AutoResizeColumns()
    End Sub

    Private Sub tscmdRejectChanges_Click(sender As Object, e As EventArgs) Handles tscmdRejectChanges.Click
        RejectChanges()
    End Sub

    Private Sub dgData_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgData.CellContentClick

    End Sub
End Class
