' Shows the hierarchy of rights as a checkable tree and keeps a DataTable of assigned rights in
' step with the check marks. LoadTreeViewLayout builds the nodes from the rights list, using
' dotted keys for nesting, and must run before DataSource is set, because RebindTreeView can only
' check nodes that already exist. User checks go through tvData_AfterCheck into
' UpdateDataSourceRow, which adds, deletes or restores rows. DataChanged then reports whether the
' table differs from its accepted state. The bIsReloading flag stops check changes made during a
' rebind from being written back to the table.
Imports Base
Imports Base.Extensions

''' <summary>
''' Baustein zur Verwaltung der User-Rechte (LOGIK)
''' </summary>
Public Class RightsList
    ''' <summary>
    ''' Ereignis: Rechte wurden geändert
    ''' </summary>
    ''' <param name="UnsavedChanges">True, wenn ungesicherte Änderungen bestehen. False, wenn alle Änderung gesichert wurden</param>
    ''' <remarks></remarks>
    Public Event DataChanged(UnsavedChanges As Boolean)


    ''' <summary>
    ''' Text, der in der Kopfzeile steht
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.PropertyTab> Public Property Headertext As String
        Set(value As String)
            tslblHeadertext.Text = value
        End Set
        Get
            Return tslblHeadertext.Text
        End Get
    End Property

    ''' <summary>
    ''' Quelle der Rechte. Shows all available rights and marks all users rights. Changes implicits in datatable.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DataSource() As DataTable
        Set(value As DataTable)
            prv_dtData = value

            ' Checks are cancelled in tvData_BeforeCheck while tsHeader is disabled, so a disabled
            ' list is enabled just for the rebind, letting the stored rights appear checked, and
            ' is then disabled again.
            If Me.Enabled = False Then
                Me.Enabled = True
                RebindTreeView()
                Me.Enabled = False
            Else
                RebindTreeView()
            End If

            ' A newly assigned source counts as saved, whatever row states it carries, and
            ' listeners are told so.
            prv_UnsavedChanges = False

            RaiseEvent DataChanged(prv_UnsavedChanges)
        End Set
        Get
            Return prv_dtData
        End Get
    End Property
    ''' <summary>
    ''' Starts with a table from NewDT so the handlers have a table to work on before a DataSource
    ''' is assigned; its column 1 holds the right ID that node names are matched against.
    ''' </summary>
    Private prv_dtData As DataTable = NewDT.Rechte.mdlNewDT_Rechte.GetRightsOfGroups


    ''' <summary>
    ''' Returns true, if unsaved changes avaible (DataTable.haschanges)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UnsavedChanges() As Boolean
        Get
            Return prv_UnsavedChanges
        End Get
    End Property
    Private prv_UnsavedChanges As Boolean = False

    ''' <summary>
    ''' True while RebindTreeView sets check marks from the table, so those changes neither cascade
    ''' to child nodes nor write rows back.
    ''' </summary>
    Private bIsReloading As Boolean = False

    Private dtLayout As DataTable

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Ladet die Rechte-Hierarchie und befüllt die Rechte-Auswahlliste
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadTreeViewLayout()
        dtLayout = Query.Rechte.mdlQuery_Rechte.GetRightsList

        tvData.Nodes.Clear()

        If dtLayout IsNot Nothing Then
            If dtLayout.Rows.Count > 0 Then
                Dim mainNode As New TreeNode
                mainNode.Name = "TreeNodeID0"
                mainNode.Text = "root"

                ' Top-level rights are those whose key has no dot, and each gets its whole subtree
                ' from AddNode before it is added. Layout columns: 0 is the ID used in the node
                ' name, 1 is the dotted key kept in Tag, and 2 is the display text.
                Dim ROOTdt As DataTable = DataTable_SelectRows(dtLayout, "[key] NOT LIKE '%.%'")

                For Each dr As DataRow In ROOTdt.Rows
                    Dim ROOTNode As New TreeNode

                    ROOTNode.Name = "TreeNodeID" & dr(0).ToString
                    ROOTNode.Text = dr(2).ToString
                    ROOTNode.Tag = dr(1).ToString

                    AddNode(ROOTNode)

                    tvData.Nodes.Add(ROOTNode)
                Next


                tvData.ExpandAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fügt Recht und alle Unterrechte in Treeview-Hierarchie ein
    ''' </summary>
    ''' <param name="node">Recht des TreeViewNode</param>
    ''' <remarks></remarks>
    Private Sub AddNode(ByRef node As TreeNode)
        ' Selects every descendant by key prefix and recurses into each, but attaches only rows
        ' exactly one level deeper. With parent key A.B, the row A.B.C has three segments against
        ' two and is added here, while A.B.C.D is attached when the recursion handles A.B.C.
        Dim CHILDdsChild As DataTable = DataTable_SelectRows(dtLayout, "[key] LIKE '" & node.Tag.ToString & ".%' AND [key] <> '" & node.Tag.ToString & "'")

        If CHILDdsChild.Rows.Count > 0 Then
            For Each child As DataRow In CHILDdsChild.Rows
                Dim childNode As New TreeNode()
                childNode.Name = "TreeNodeID" & child(0).ToString
                childNode.Text = child(2).ToString
                childNode.Tag = child(1).ToString

                AddNode(childNode)

                If Split(node.Tag.ToString, ".").Count = Split(childNode.Tag.ToString, ".").Count - 1 Then
                    node.Nodes.Add(childNode)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Node names are the ten-character prefix TreeNodeID plus the ID, so Mid from position 11
    ''' yields the ID: TreeNodeID42 gives 42, and anything unparsable gives 0.
    ''' </summary>
    Private Function GetNodeID(Node As TreeNode) As Integer
        Dim ID As Integer = 0
        Integer.TryParse(Mid(Node.Name, 11), ID)
        Return ID
    End Function

    ''' <summary>
    ''' During a rebind only the row sync is called, and UpdateDataSourceRow ignores it then;
    ''' otherwise the check cascades to all descendants, this node's row is synced and the change
    ''' state is reported.
    ''' </summary>
    Private Sub tvData_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles tvData.AfterCheck
        If bIsReloading = False Then
            CheckTreeViewNode(e.Node, e.Node.Checked)
        End If

        UpdateDataSourceRow(e.Node)

        If bIsReloading = False Then
            prv_UnsavedChanges = prv_dtData.HasChanges
            RaiseEvent DataChanged(prv_UnsavedChanges)
        End If
    End Sub

    ''' <summary>
    ''' Gives every descendant the parent's check state and syncs its row. Setting Checked also
    ''' raises AfterCheck for the child, so a row may be synced more than once; UpdateDataSourceRow
    ''' finds the existing row each time and adds no duplicate.
    ''' </summary>
    Private Sub CheckTreeViewNode(Node As TreeNode, IsChecked As Boolean)
        For Each enode As TreeNode In Node.Nodes
            enode.Checked = Node.Checked

            UpdateDataSourceRow(enode)

            If enode.Nodes.Count > 0 Then
                CheckTreeViewNode(enode, IsChecked)
            End If
        Next
    End Sub

    Private Sub RebindTreeView()

#Region "Reset"
        ' Zurücksetzen der TreeView
        bIsReloading = True

        ' All check marks are cleared first so rights missing from the new source do not stay
        ' checked; with bIsReloading set, no rows are touched.
        For Each Node As TreeNode In tvData.Nodes
            Node.Checked = False

            CheckTreeViewNode(Node, False)
        Next
#End Region

#Region "Neu befüllen"
        ' Neu befüllen der Treeview
        For Each rRecht As DataRow In prv_dtData.Rows
            ' Deleted rows are skipped because their current values cannot be read, and Find
            ' searches all levels because a right may sit anywhere in the hierarchy.
            If rRecht.RowState <> DataRowState.Deleted Then
                Dim rNodes() As TreeNode = tvData.Nodes.Find("TreeNodeID" & rRecht(1).ToString, True)

                For Each Node As TreeNode In rNodes
                    Node.Checked = True
                Next
            End If
        Next
#End Region

        bIsReloading = False

    End Sub

    ''' <summary>
    ''' Makes the current rows the new baseline that RejectChanges and the change flag compare
    ''' against.
    ''' </summary>
    Public Sub AcceptChanges()
        prv_dtData.AcceptChanges()
        prv_UnsavedChanges = False
        RaiseEvent DataChanged(prv_UnsavedChanges)
    End Sub

    Public Sub RejectChanges()
        ' This restores the table's last accepted state, and the tree is then rebuilt from it as from
        ' a fresh source, also while the list is disabled.
        prv_dtData.RejectChanges()
        DataSource = prv_dtData
    End Sub

    ''' <summary>
    ''' Updatet den Eintrag
    ''' </summary>
    ''' <param name="Node"></param>
    ''' <remarks></remarks>
    Private Sub UpdateDataSourceRow(Node As TreeNode)
        If bIsReloading = False Then
            Dim RechtID As Integer = GetNodeID(Node)
            Dim bFound As Boolean = False

            ' When checking, a deleted row for the right is undeleted with RejectChanges instead
            ' of adding a new row. So unchecking and then rechecking right 5 from the source
            ' leaves its row Unchanged and UnsavedChanges false again.
            If Node.Checked = True Then
                For Each rRecht As DataRow In prv_dtData.Rows
                    If rRecht.RowState = DataRowState.Deleted Then
                        ' Deleted rows expose only their Original values; reading the current
                        ' version would throw.
                        If CInt(rRecht(1, DataRowVersion.Original)) = RechtID Then
                            rRecht.RejectChanges()

                            bFound = True
                            Exit For
                        End If

                    Else
                        If CInt(rRecht(1)) = RechtID Then
                            bFound = True
                            Exit For
                        End If

                    End If
                Next

                If bFound = False Then
                    ' 0 für neuen Eintrag
                    prv_dtData.Rows.Add(0, RechtID)
                End If
            Else
                ' When unchecking, the live row is deleted, and a row that is already Deleted
                ' needs nothing more. Deleting a row that was only added in this session removes
                ' it from the table entirely.
                For Each rRecht As DataRow In prv_dtData.Rows
                    If rRecht.RowState = DataRowState.Deleted Then
                        If CInt(rRecht(1, DataRowVersion.Original)) = RechtID Then
                            bFound = True
                            Exit For
                        End If

                    Else
                        If CInt(rRecht(1)) = RechtID Then
                            rRecht.Delete()

                            bFound = True
                            Exit For
                        End If
                    End If
                Next

                If bFound = False Then

                End If
            End If
        End If
    End Sub

    Private Sub tscmdInfo_Click(sender As Object, e As EventArgs) Handles tscmdInfo.Click
        DataTable_Analyze(prv_dtData)
    End Sub

    ''' <summary>
    ''' Discards all unsaved edits and redraws the tree from the last accepted state.
    ''' </summary>
    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        RejectChanges()
    End Sub

    ''' <summary>
    ''' Blocks any check change, whether by the user or by code, while the header toolstrip is
    ''' disabled.
    ''' </summary>
    Private Sub tvData_BeforeCheck(sender As Object, e As TreeViewCancelEventArgs) Handles tvData.BeforeCheck
        e.Cancel = Not tsHeader.Enabled
    End Sub
End Class
