' A mail list control shows one user's mails in a grid, optionally beside a folder tree split into
' Posteingang and Gesendet roots. Selecting a folder node sets the mailbox type and folder id,
' loads the mails into MailList, and copies the entries matching the search text into
' MailList_Filtered, which is the grid's data source. Rows can be dragged onto folders of the same
' tree, and context menus mark, open, create, rename, delete and reorder items, each followed by a
' reload. Selection changes update the status strip and raise SelectedMailChanged with a 1-based
' position and the row count.
Imports System.ComponentModel
Imports Base
Imports Chronos.GUI.mdlnterface
Imports Chronos.Mails
Imports Chronos.Query.Mail
Public Class Mailview
#Region "Properties"

    Public Event SelectedMailChanged(ByVal CurrentMail As Integer, ByVal TotalMails As Integer)
    ''' <summary>
    ''' Replaced with a new list on every mail load; it holds all mails of the selected folder
    ''' before the search filter is applied.
    ''' </summary>
    Private MailList As New SortableBindingList(Of MailPreview)
    ''' <summary>
    ''' The same instance is cleared and refilled by DoFilter, so the grid can keep binding to it.
    ''' </summary>
    Private ReadOnly MailList_Filtered As New SortableBindingList(Of MailPreview)
    <DebuggerBrowsable(DebuggerBrowsableState.Collapsed)>
    Public Property ShowFolders As Boolean
        Get
            Return prv_ShowFolders
        End Get
        Set(value As Boolean)
            prv_ShowFolders = value
            ' Panel1 holds the folder tree, so hiding folders collapses that side of the split
            ' container.
            scMain.Panel1Collapsed = Not value
        End Set
    End Property
    Private prv_ShowFolders As Boolean = True

    Public Property SearchbarVisible As Boolean
        Get
            Return prv_SearchbarVisible
        End Get
        Set(value As Boolean)
            If prv_SearchbarVisible <> value Then
                prv_SearchbarVisible = value
                tsFilter.Visible = value
            End If
            ' This runs on every set, not only on a change, so setting True again refocuses and
            ' selects the search text. Clearing the text on hide raises TextChanged, which
            ' restarts the debounce and later refilters to the full list.
            If prv_SearchbarVisible Then
                tstxtSearch.Focus()
                tstxtSearch.SelectAll()
            Else
                tstxtSearch.Text = String.Empty
            End If
        End Set
    End Property
    Private prv_SearchbarVisible As Boolean
    Public ReadOnly Property CurrentMail As MailPreview
        Get
            If dgMail.CurrentRow IsNot Nothing Then
                Return dgMail.CurrentRow.DataBoundItem
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property UnreadMailsCount As Integer
        Get
            ' Counts only rows that pass the current search, so the status text changes with the
            ' filter.
            Return MailList_Filtered.ToList.FindAll(Function(a) a.IsRead = False).Count
        End Get
    End Property
    Public Property MailType As MailTypes
        Get
            Return prv_MailType
        End Get
        Set(value As MailTypes)
            prv_MailType = value
            ' Only Archived and Undeleted change the header; any other value leaves the previous
            ' text.
            Select Case value
                Case MailTypes.Archived
                    lblFolderHeader.Text = "Archivordner"
                Case MailTypes.Undeleted
                    lblFolderHeader.Text = "Ordner"
            End Select
        End Set
    End Property
    Private prv_MailType As MailTypes
    <DebuggerBrowsable(DebuggerBrowsableState.Collapsed)>
    Public Property ShowStatusStrip As Boolean
        Get
            Return ssMailview.Visible
        End Get
        Set(value As Boolean)
            ssMailview.Visible = value
        End Set
    End Property
    Public Property MailBoxType As MailBoxTypes
        Get
            Return prv_MailBoxtype
        End Get
        Set(value As MailBoxTypes)
            prv_MailBoxtype = value

            ' Inbox shows the sender column and hides the receiver column; every other box type
            ' does the reverse.
            If value = MailBoxTypes.Inbox Then
                cEmpfaenger.Visible = False
                cVon.Visible = True
            Else
                cEmpfaenger.Visible = True
                cVon.Visible = False
            End If
        End Set
    End Property

    Private prv_MailBoxtype As MailBoxTypes
    Public Property UserId As Integer
        Get
            Return prv_UserId
        End Get
        Set(value As Integer)
            prv_UserId = value
        End Set
    End Property
    Private prv_UserId As Integer = 0
#End Region
    Public Sub New()
        InitializeComponent()
        ssMailview.BackColor = ColorTable.Background.Form_Light
        dgMail.HighlightColor = ColorTable.Background.Form_Dark
        tsFilter.Renderer = New ToolstripW10Renderer
        ' Only the designer's columns are shown, not one per MailPreview property.
        dgMail.AutoGenerateColumns = False
    End Sub
    Public Sub Reload()
        Using New WaitCursor
            Using Dgx_Remember = New RememberDGRow(dgMail)

                ' With folders shown, the tree is rebuilt and setting its SelectedNode raises
                ' AfterSelect, which loads the mails; without folders the mails are loaded
                ' directly.
                If ShowFolders Then
                    LoadTreeViewLayout()
                Else
                    ReloadMails()
                End If

            End Using
        End Using
    End Sub
    Private Sub ReloadMails()
        Using New WaitCursor
            Using MailDGX = New RememberDGRow(dgMail)

                Dim MailFolderId% = 0
                ' Root nodes carry Id 0, so the Posteingang and Gesendet roots, like having no
                ' selected node, load with folder id 0. Selecting a folder also switches
                ' MailBoxType, which flips the visible sender/receiver column.
                If tvFolders.SelectedNode?.Tag IsNot Nothing Then
                    Dim CurFolder As mdlQuery_Mail.MailFolder = tvFolders.SelectedNode.Tag
                    MailBoxType = CType(If(CurFolder.IsPosteingang, 1, 0), MailBoxTypes)
                    MailFolderId = CurFolder.Id
                End If
                MailList = MailPreview.GetList(MailBoxType, prv_UserId, MailType, MailFolderId)

                DoFilter()

                ' With no rows the grid may not raise SelectionChanged, so the status text and
                ' event are updated here explicitly.
                If MailList_Filtered.Count = 0 Then Mailselection_Changed()
                If MailBoxType = MailBoxTypes.Inbox Then
                    ' The menu badge counts unread mails in the unfiltered list, unlike
                    ' UnreadMailsCount, which uses the filtered one.
                    If MDIParent.tsmiNewMails.Available Then MDIParent.tsmiNewMails.Value = MailList.ToList.FindAll(Function(a) a.IsRead = False).Count
                End If

                ' AutoResizeColumns would also resize the receiver column; its width is saved
                ' first and put back afterwards.
                Dim oldConSize2% = cEmpfaenger.Width

                dgMail.AutoResizeColumns()
                cEmpfaenger.Width = oldConSize2
            End Using
            ' Runs after the RememberDGRow scope has closed, so the reported position uses
            ' whichever row is current at that point.
            Mailselection_Changed()
        End Using
    End Sub
    ''' <summary>
    ''' Each selected mail is handled one by one, and the list is reloaded once at the end; with no
    ''' selection nothing happens.
    ''' </summary>
    Public Sub DeleteSelected()
        If dgMail.SelectedRows.Count = 0 Then Exit Sub
        For Each Row As DataGridViewRow In dgMail.SelectedRows
            Dim m As MailPreview = Row.DataBoundItem
            m.Delete()
        Next
        ReloadMails()
    End Sub
    Public Sub ArchiveSelected()
        If dgMail.SelectedRows.Count = 0 Then Exit Sub
        For Each Row As DataGridViewRow In dgMail.SelectedRows
            Dim m As MailPreview = Row.DataBoundItem
            m.Archive()
        Next
        ReloadMails()
    End Sub
    Public Sub RestoreSelected()
        If dgMail.SelectedRows.Count = 0 Then Exit Sub
        For Each Row As DataGridViewRow In dgMail.SelectedRows
            Dim m As MailPreview = Row.DataBoundItem
            m.Restore()
        Next
        ReloadMails()
    End Sub
    Private Sub tvFolders_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvFolders.AfterSelect
        ReloadMails()
    End Sub
    Private Sub tvFolders_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles tvFolders.NodeMouseClick
        ' A right click selects the node first, so the folder context menu acts on the clicked
        ' node; this also raises AfterSelect and reloads the mails.
        If e.Button = MouseButtons.Right Then
            tvFolders.SelectedNode = e.Node
        End If
    End Sub
    Private TreeViewImages As ImageList
    Public Sub LoadTreeViewLayout()
        If ShowFolders = False Then Exit Sub

        ' The image list is built once and reused on later rebuilds: index 0 is the closed folder
        ' image and index 1 is used for the selected node.
        If TreeViewImages Is Nothing Then
            TreeViewImages = New ImageList() With {.ImageSize = New Size(20, 20)}
            TreeViewImages.Images.Add(My.Resources.ApoM_Icons.folder)
            TreeViewImages.Images.Add(My.Resources.ApoM_Icons.internet_mail)
            tvFolders.ImageList = TreeViewImages
        End If

        ' Node names serve as keys ("Posteingang", "Gesendet", or "FolderId" plus the id) so the
        ' selection can be found again after the tree is cleared and rebuilt.
        Dim selectedFolderKey$ = tvFolders.SelectedNode?.Name
        Dim newFolders = GetFolders(UserId)

        tvFolders.Nodes.Clear()
        Dim Node_GroupInbox As New TreeNode() With {
            .Name = "Posteingang",
            .Text = "Posteingang",
            .ImageIndex = 0,
            .SelectedImageIndex = 1
        }
        ' Root nodes get a MailFolder tag with Id 0; the folder context menu uses Id 0 to treat
        ' them as system folders.
        Node_GroupInbox.Tag = New mdlQuery_Mail.MailFolder With {.Id = 0, .IsPosteingang = True, .Name = "Posteingang", .UserId = UserId}
        Dim Node_GroupOutbox As New TreeNode() With {
            .Name = "Gesendet",
            .Text = "Gesendet",
            .ImageIndex = 0,
            .SelectedImageIndex = 1
        }
        Node_GroupOutbox.Tag = New mdlQuery_Mail.MailFolder With {.Id = 0, .IsPosteingang = False, .Name = "Gesendet", .UserId = UserId}

        tvFolders.Nodes.AddRange({Node_GroupInbox, Node_GroupOutbox})

        For Each f As mdlQuery_Mail.MailFolder In newFolders
            Dim newNode As New TreeNode With {
                .Name = "FolderId" & f.Id.ToString
            }
            newNode.Text = f.Name
            newNode.Tag = f
            newNode.ImageIndex = 0
            newNode.SelectedImageIndex = 1

            ' Each stored folder goes under the root that matches its Posteingang flag, so the
            ' tree has exactly two levels.
            If f.IsPosteingang Then
                Node_GroupInbox.Nodes.Add(newNode)
            Else
                Node_GroupOutbox.Nodes.Add(newNode)
            End If
        Next

        ' Example: if "FolderId7" was selected and folder 7 still exists, it is selected again; if
        ' not, or if nothing was selected, the root matching the current MailBoxType is selected
        ' instead.
        Dim erg = FindTreeListNode(selectedFolderKey)
        If erg IsNot Nothing Then
            tvFolders.SelectedNode = erg
        Else
            If MailBoxType = MailBoxTypes.Inbox Then
                tvFolders.SelectedNode = Node_GroupInbox
            Else
                tvFolders.SelectedNode = Node_GroupOutbox
            End If

        End If
        tvFolders.ExpandAll()

    End Sub
    Private Sub tvFolders_DragEnter(sender As Object, e As DragEventArgs) Handles tvFolders.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub
    Private Sub tvFolders_DragOver(sender As Object, e As DragEventArgs) Handles tvFolders.DragOver
        ' A move is allowed only for a dragged List(Of MailPreview) over a node whose Posteingang
        ' flag matches the current box type (1 for Posteingang, 0 otherwise), so mails cannot move
        ' between the received and sent trees. Every other case falls through to None.
        If e.Data.GetDataPresent(GetType(List(Of MailPreview))) AndAlso e.AllowedEffect = DragDropEffects.Move Then
            Dim Ziel As TreeNode = tvFolders.GetNodeAt(tvFolders.PointToClient(New Point(e.X, e.Y)))
            If Ziel Is Nothing Then
            Else
                Dim ZielFolder As mdlQuery_Mail.MailFolder = Ziel.Tag
                If CInt(MailBoxType) = If(ZielFolder.IsPosteingang, 1, 0) Then
                    e.Effect = DragDropEffects.Move
                    Exit Sub
                End If
            End If
        End If
        e.Effect = DragDropEffects.None
    End Sub
    Private Sub tvFolders_DragDrop(sender As Object, e As DragEventArgs) Handles tvFolders.DragDrop
        If e.Effect = DragDropEffects.Move AndAlso e.Data.GetDataPresent(GetType(List(Of MailPreview))) = True Then
            Dim Ziel As TreeNode = tvFolders.GetNodeAt(tvFolders.PointToClient(New Point(e.X, e.Y)))
            If Ziel Is Nothing Then
            Else
                Dim ZielFolder As mdlQuery_Mail.MailFolder = Ziel.Tag
                Dim MailList As List(Of MailPreview) = e.Data.GetData(GetType(List(Of MailPreview)))
                ' The user confirms, defaulting to No, before each dragged mail gets the target
                ' folder id; dropping on a root node sets folder id 0.
                Dim Buttons As DialogResult = ShowMessage.ShowMessage.Question($"{MailList.Count} Mails werden verschoben.", "Möchten Sie fortfahren?", MessageButtons.YesNo, MessageDefaultButton.Button2)
                If Buttons = DialogResult.Yes Then
                    MailList.ForEach(Sub(m) mMails.SetMailFolderId(m.Id, m.MailBoxType, UserId, ZielFolder.Id))
                    ReloadMails()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Holds the area around the mouse-down point that the pointer has to leave before a drag
    ''' starts; Rectangle.Empty means no drag is armed.
    ''' </summary>
    Private dragBoxFromMouseDown As Rectangle = Rectangle.Empty
    Private Sub dgMail_MouseDown(sender As Object, e As MouseEventArgs) Handles dgMail.MouseDown
        If ShowFolders = True AndAlso dgMail.SelectedRows.Count > 0 Then
            Dim DragSize As Size = SystemInformation.DragSize 'Ziehgröße ermitteln
            ' Example: with a 4x4 drag size and a press at (100, 50), the box is (98, 48, 4, 4),
            ' so moving to (102, 50) or beyond starts the drag.
            dragBoxFromMouseDown = New Rectangle(New Point(e.X - (DragSize.Width \ 2), e.Y - (DragSize.Height \ 2)), DragSize)
        Else
            dragBoxFromMouseDown = Rectangle.Empty
        End If
    End Sub
    Private Sub dgMail_MouseUp(sender As Object, e As MouseEventArgs) Handles dgMail.MouseUp
        dragBoxFromMouseDown = Rectangle.Empty
    End Sub
    Private Sub dgMail_MouseMove(sender As Object, e As MouseEventArgs) Handles dgMail.MouseMove
        If e.Button = MouseButtons.Left Then
            ' The payload is a List(Of MailPreview) built from the selected rows, which is the
            ' type the tree's DragOver and DragDrop handlers check for.
            If dragBoxFromMouseDown <> Rectangle.Empty AndAlso Not dragBoxFromMouseDown.Contains(e.X, e.Y) Then
                Dim Liste As New List(Of MailPreview)
                For Each Row As DataGridViewRow In dgMail.SelectedRows
                    Liste.Add(Row.DataBoundItem)
                Next
                Dim dropEffect As DragDropEffects = dgMail.DoDragDrop(Liste, DragDropEffects.Move)
            End If
        End If
    End Sub
    Private Sub ucMailview_Load(sender As Object, e As EventArgs) Handles Me.Load
        dgMail.AutoGenerateColumns = False
        DoubleBuffered = True
    End Sub
    Private Sub dgMail_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMail.CellContentClick

    End Sub

    Private Sub dgMail_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMail.CellDoubleClick
        ' Header cells report index -1 and have no bound mail, so they are ignored.
        If e.ColumnIndex = -1 OrElse e.RowIndex = -1 Then Exit Sub
        Dim MailView As MailPreview = dgMail.Rows(e.RowIndex).DataBoundItem
        If Edition.Check(SoftwareEdition.Professional, "") Then
            Dim frm = mdlMail.ShowMail(MailView.Id, MailBoxType = MailBoxTypes.Inbox, prv_UserId, MailType)
            ' Reloading when the mail window closes lets the grid show changes made there, such as
            ' the read state.
            AddHandler frm.FormClosed, AddressOf RefreshOnClientClosed
        End If
    End Sub
    Private Sub RefreshOnClientClosed(sender As Object, e As FormClosedEventArgs)
        ReloadMails()
    End Sub
    ''' <summary>
    ''' Given to non-important rows in the image column so that the cell shows nothing instead of
    ''' the column's default image for an empty value.
    ''' </summary>
    Private ReadOnly EmptyCellImage As New Bitmap(1, 1)
    Private ReadOnly StyledFonts As New Dictionary(Of Tuple(Of Font, FontStyle), Font)
    ''' <summary>
    ''' CellFormatting runs for every painted cell, so styled fonts are cached by base font and
    ''' style instead of creating a new Font each time; the cached fonts are disposed with the
    ''' control.
    ''' </summary>
    Private Function GetStyledFont(baseFont As Font, style As FontStyle) As Font
        Dim key = Tuple.Create(baseFont, style)
        Dim styledFont As Font = Nothing
        If Not StyledFonts.TryGetValue(key, styledFont) Then
            styledFont = New Font(baseFont, style)
            StyledFonts.Add(key, styledFont)
        End If
        Return styledFont
    End Function
    Private Sub Mailview_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        EmptyCellImage.Dispose()
        For Each f As Font In StyledFonts.Values
            f.Dispose()
        Next
    End Sub
    Private Sub dgMail_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgMail.CellFormatting
        If (e.ColumnIndex = -1 Or e.RowIndex = -1) Then Exit Sub
        Dim MailView As MailPreview = dgMail.Rows(e.RowIndex).DataBoundItem
        Select Case e.ColumnIndex
            Case cVon.Index
                ' Sender user id 0 marks system mails, which get a fixed sender text in italics.
                If MailView.Sender.UserId = 0 Then
                    e.Value = "ApoTimer System"
                    e.CellStyle.Font = GetStyledFont(e.CellStyle.Font, FontStyle.Italic)
                End If
            Case cImportant.Index
                If MailView.Important = True Then
                    e.Value = My.Resources.ApoM_Icons.emblem_important
                Else
                    e.Value = EmptyCellImage
                End If
        End Select
        ' Applies to every column of an unread row; when the sender step above already set an
        ' italic font, that font becomes the base of this cache key.
        If Not MailView.IsRead Then
            e.CellStyle.Font = GetStyledFont(e.CellStyle.Font, FontStyle.Bold)
        End If
    End Sub
    Private Sub dgMail_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMail.CellMouseDown
        If e.ColumnIndex > -1 AndAlso e.RowIndex > -1 Then
            If e.Button = MouseButtons.Right Then
                ' Making the right-clicked cell current lets the context menu act on that row
                ' instead of the previous one.
                dgMail.CurrentCell = dgMail(e.ColumnIndex, e.RowIndex)
            End If
        End If
    End Sub
    Private Sub dgMail_SelectionChanged(sender As Object, e As EventArgs) Handles dgMail.SelectionChanged
        Mailselection_Changed()
    End Sub
    Private Sub Mailselection_Changed()
        Dim AllListCount% = dgMail.RowCount
        Dim CurRowIndex% = 0
        If dgMail.CurrentRow IsNot Nothing Then
            ' CurrentRow.Index is 0-based, so one is added; 0 means no current row. Example: the
            ' third of 10 rows with 2 unread gives "Nachricht 3 von 10 (2 ungelesene
            ' Nachrichten)".
            CurRowIndex = dgMail.CurrentRow.Index + 1
        End If
        Dim lblText$
        If ssMailview.Visible Then
            Dim p$ = If(UnreadMailsCount = 1, String.Empty, "en")
            lblText = $"Nachricht {CurRowIndex} von {AllListCount} ({UnreadMailsCount} ungelesene Nachricht{p})"
            sslblMailCount.Text = lblText

        End If
        ' The event is raised even when the status strip is hidden.
        RaiseEvent SelectedMailChanged(CurRowIndex, AllListCount)
    End Sub
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Escape is consumed only while the search bar is open. The F check masks key code and
        ' modifiers separately, so only Ctrl+F matches, not Ctrl+Shift+F.
        If keyData = Keys.Escape AndAlso SearchbarVisible = True Then
            SearchbarVisible = False
            Return True
        ElseIf ((keyData And Keys.KeyCode) = Keys.F) AndAlso ((keyData And Keys.Modifiers) = Keys.Control) Then
            SearchbarVisible = True
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#Region "SuchFilter"
    Private Sub tstxtSearch_TextChanged(sender As Object, e As EventArgs) Handles tstxtSearch.TextChanged
        ' Restarting the timer on each keystroke debounces the search; the filter runs once typing
        ' pauses for the timer interval.
        tDoFilter.Stop()
        tDoFilter.Start()
    End Sub
    Private Sub tDoFilter_Tick(sender As Object, e As EventArgs) Handles tDoFilter.Tick
        tDoFilter.Stop()
        DoFilter()
    End Sub
    Private Sub DoFilter()
        ' When there is no parent form, ParentForm?.IsDisposed is Nothing and the condition does
        ' not pass, so filtering happens only while hosted in a form.
        If Not ParentForm?.IsDisposed AndAlso Not Me.IsDisposed Then
            Dim lowerFilter$ = tstxtSearch.Text.ToLower

            ' Detaching the data source before clearing and refilling keeps the grid from reacting
            ' to each single change; it is bound again at the end.
            dgMail.DataSource = Nothing
            MailList_Filtered.Clear()
            ' Matching is a case-insensitive substring test on sender name, subject and receivers;
            ' an empty search text matches every mail.
            MailList.ToList.FindAll(Function(a) _
                          (a.SenderName.ToLower.Contains(lowerFilter) OrElse
                          a.Subject.ToLower.Contains(lowerFilter) OrElse
                          a.ReceiversString.ToLower.Contains(lowerFilter)
                          )).ForEach(Sub(b) MailList_Filtered.Add(b))
            dgMail.DataSource = MailList_Filtered
        End If
    End Sub
    Private Sub tscmdHide_Click(sender As Object, e As EventArgs) Handles tscmdHide.Click
        tstxtSearch.Text = ""
        SearchbarVisible = False
        dgMail.Focus()
    End Sub
#End Region
#Region "ContextMenu"
    Private Sub cmMail_Opening(sender As Object, e As CancelEventArgs) Handles cmMail.Opening

        ' Read and unread marking is offered only for received mails.
        miMarkRead.Available = (MailBoxType = MailBoxTypes.Inbox)
        miMarkUnread.Available = (MailBoxType = MailBoxTypes.Inbox)
    End Sub
    Private Sub miOpenMail_Click(sender As Object, e As EventArgs) Handles miOpenMail.Click
        If dgMail.CurrentRow Is Nothing Then Exit Sub
        Dim MailView As MailPreview = dgMail.CurrentRow.DataBoundItem
        If Edition.Check(SoftwareEdition.Professional, "") Then
            Dim frm = mdlMail.ShowMail(MailView.Id, MailBoxType = MailBoxTypes.Inbox, prv_UserId, MailType)
            AddHandler frm.FormClosed, AddressOf RefreshOnClientClosed
        End If
    End Sub
    Private Sub miMarkRead_Click(sender As Object, e As EventArgs) Handles miMarkRead.Click
        If dgMail.SelectedRows.Count = 0 Then Exit Sub
        For Each Row As DataGridViewRow In dgMail.SelectedRows
            Dim m As MailPreview = Row.DataBoundItem
            SetMailRead(m.Id, prv_UserId, True)
        Next
        ReloadMails()
    End Sub
    Private Sub miMarkUnread_Click(sender As Object, e As EventArgs) Handles miMarkUnread.Click
        If dgMail.SelectedRows.Count = 0 Then Exit Sub
        For Each Row As DataGridViewRow In dgMail.SelectedRows
            Dim m As MailPreview = Row.DataBoundItem
            SetMailRead(m.Id, prv_UserId, False)
        Next
        ReloadMails()
    End Sub
#End Region
#Region "ContextMenuFolders"
    Private Sub cmFolders_Opening(sender As Object, e As CancelEventArgs) Handles cmFolders.Opening
        Dim isFolder As Boolean = True
        If tvFolders.SelectedNode?.Tag IsNot Nothing Then
            Dim currentFolder As mdlQuery_Mail.MailFolder = tvFolders.SelectedNode.Tag
            ' Folder id 0 marks the two root nodes, which cannot be renamed, deleted or moved; for
            ' them and for no selection, only "new folder" is shown.
            If currentFolder.Id = 0 Then
                isFolder = False
                cmFolderEdit.Text = $"Ordner '{currentFolder.Name}' ist ein Systemordner!"
            Else
                cmFolderEdit.Text = $"Ordner '{currentFolder.Name}' umbenennen..."
                cmFolderDelete.Text = $"Ordner '{currentFolder.Name}' löschen"
            End If
        Else
            isFolder = False
        End If
        cmFolderNew.Visible = Not isFolder

        cmFolderEdit.Visible = isFolder
        cmFolderDelete.Visible = isFolder
        cmFolderSplitter.Visible = isFolder
        cmFolderUp.Visible = isFolder
        cmFolderDown.Visible = isFolder

    End Sub
    Private Sub cmFolderNew_Click(sender As Object, e As EventArgs) Handles cmFolderNew.Click
        Dim FolderName As InputBoxResult = ShowMessage.ShowMessage.Inputbox("Ordnernamen eingeben:", MessageImage.None, 25)
        If FolderName.DialogResult = DialogResult.OK Then
            ' The new folder is placed under the root that matches the current box type, and
            ' Reload rebuilds the tree so it appears.
            Dim NewFolder As New mdlQuery_Mail.MailFolder() With {.IsPosteingang = (MailBoxType = MailBoxTypes.Inbox), .Name = FolderName.Result, .UserId = UserId}
            SetFolder(NewFolder)
            Reload()
        End If
    End Sub
    Private Sub cmFolderEdit_Click(sender As Object, e As EventArgs) Handles cmFolderEdit.Click
        If tvFolders.SelectedNode?.Tag IsNot Nothing Then
            Dim currentFolder As mdlQuery_Mail.MailFolder = tvFolders.SelectedNode.Tag
            Dim FolderName As InputBoxResult = ShowMessage.ShowMessage.Inputbox("Ordnernamen bearbeiten:", MessageImage.None, currentFolder.Name, 25)
            If FolderName.DialogResult = DialogResult.OK Then
                ' The tag object is renamed and saved, and the node text is updated in place
                ' rather than by rebuilding the tree.
                currentFolder.Name = FolderName.Result
                SetFolder(currentFolder)
                tvFolders.SelectedNode.Text = FolderName.Result
            End If
        End If
    End Sub
    Private Sub cmFolderDelete_Click(sender As Object, e As EventArgs) Handles cmFolderDelete.Click
        If tvFolders.SelectedNode?.Tag IsNot Nothing Then
            Dim currentFolder As mdlQuery_Mail.MailFolder = tvFolders.SelectedNode.Tag
            If ShowMessage.ShowMessage.ConfirmDelete($"Order '{currentFolder.Name}' wird permanent gelöscht!") = True Then
                ' MailList holds all mails loaded for this folder, before the search filter.
                If MailList.Count > 0 AndAlso
                    ShowMessage.ShowMessage.Question($"Der Ordner '{currentFolder.Name}' ist NICHT leer!", $"Sollen die {MailList.Count} Nachrichten ebenfalls gelöscht werden?", MessageButtons.YesNo, MessageDefaultButton.Button2, MessageImage.Exclamation) = DialogResult.No Then Exit Sub
                ' The node is removed directly instead of reloading the tree.
                DelFolder(currentFolder.Id)
                tvFolders.Nodes.Remove(tvFolders.SelectedNode)
            End If
        End If
    End Sub
    Private Sub cmFolderUp_Click(sender As Object, e As EventArgs) Handles cmFolderUp.Click
        If tvFolders.SelectedNode?.Tag IsNot Nothing Then
            Dim currentFolder As mdlQuery_Mail.MailFolder = tvFolders.SelectedNode.Tag
            ' False moves the folder up and True moves it down in the stored order; Reload
            ' rebuilds the tree in the new order and keeps the selection by node name.
            MoveFolderOrder(currentFolder.Id, False)
            Reload()
        End If
    End Sub
    Private Sub cmFolderDown_Click(sender As Object, e As EventArgs) Handles cmFolderDown.Click
        If tvFolders.SelectedNode?.Tag IsNot Nothing Then
            Dim currentFolder As mdlQuery_Mail.MailFolder = tvFolders.SelectedNode.Tag
            MoveFolderOrder(currentFolder.Id, True)
            Reload()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Searches depth-first over all roots and returns the first node with that name; a null or
    ''' empty key returns Nothing, which sends LoadTreeViewLayout to its root fallback.
    ''' </summary>
    Private Function FindTreeListNode(searchText As String) As TreeNode
        If Not String.IsNullOrEmpty(searchText) Then
            For Each n As TreeNode In tvFolders.Nodes
                Dim Erg As TreeNode = FindTreeListNode(n, searchText)
                If Erg IsNot Nothing Then Return Erg
            Next
        End If
        Return Nothing
    End Function
    Private Function FindTreeListNode(n As TreeNode, searchText As String) As TreeNode
        If n.Name = searchText Then
            Return n
        ElseIf n.Nodes.Count > 0 Then
            For Each cn As TreeNode In n.Nodes
                Dim Erg As TreeNode = FindTreeListNode(cn, searchText)
                If Erg IsNot Nothing Then Return Erg
            Next
        End If
        Return Nothing
    End Function
    Private Sub tscmdCollapseAll_Click(sender As Object, e As EventArgs) Handles tscmdCollapseAll.Click
        tvFolders.CollapseAll()
        ' Selecting the first root, the Posteingang node, after collapsing raises AfterSelect and
        ' loads its mails.
        tvFolders.SelectedNode = tvFolders.Nodes(0)
    End Sub
    Private Sub tscmdExpandAll_Click(sender As Object, e As EventArgs) Handles tscmdExpandAll.Click
        tvFolders.ExpandAll()
    End Sub
End Class
