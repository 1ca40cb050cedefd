' Routes clicks on the user-specific shortcut menu items to their matching main menu items, shares
' hover handling among those shortcuts, and runs the three tscmdDienstplanDisplay toolbar
' commands. Each shortcut disables itself, triggers its main item with PerformClick, then enables
' itself again. The toolbar handlers all go through DisplayBusy, which disables the three display
' buttons while any one of them runs. Each toolbar handler clears that flag in a Finally block, so
' the buttons come back after both success and failure. Dispose releases the designer's component
' container before the base form is disposed.
Imports Base

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    'Required by the Windows Form Designer

#Region "   Variables"

#End Region

#Region "   Events"

    ''' <summary>
    ''' Every user-specific shortcut and miCalendarWidget sends MouseEnter and MouseLeave to the
    ''' same two shared methods, so a change to hover behaviour is made in one place.
    ''' </summary>
    Private Sub miUserspecificUserDienstplan_MouseEnter(sender As Object, e As EventArgs) Handles miUserspecificUserDienstplan.MouseEnter
        UserspecificToolStripMouseEnter(sender, e)
    End Sub

    Private Sub miUserspecificUserDienstplan_MouseLeave(sender As Object, e As EventArgs) Handles miUserspecificUserDienstplan.MouseLeave
        UserspecificToolStripMouseLeave(sender, e)
    End Sub

    ''' <summary>
    ''' PerformClick raises the target item's Click synchronously, so this shortcut stays disabled
    ''' for as long as the target's handler runs, including any dialog that handler opens.
    ''' </summary>
    Private Sub miUserspecificUserDienstplan_Click(sender As Object, e As EventArgs) Handles miUserspecificUserDienstplan.Click
        CType(sender, ToolStripItem).Enabled = False
        miDienstplanV2.PerformClick()
        CType(sender, ToolStripItem).Enabled = True
    End Sub

    Private Sub miUserspecificUserMonatszettel_Click(sender As Object, e As EventArgs) Handles miUserspecificUserMonatszettel.Click
        CType(sender, ToolStripItem).Enabled = False
        miMonatszettel.PerformClick()
        CType(sender, ToolStripItem).Enabled = True
    End Sub

    ''' <summary>
    ''' Unlike the other shortcuts, this item hands off to frmCalendarWidget.StartNewInstance
    ''' directly and does not disable itself around the call.
    ''' </summary>
    Private Sub miCalendarWidget_Click(sender As Object, e As EventArgs) Handles miCalendarWidget.Click
        frmCalendarWidget.StartNewInstance()
    End Sub


    Private Sub miCalendarWidget_MouseEnter(sender As Object, e As EventArgs) Handles miCalendarWidget.MouseEnter
        UserspecificToolStripMouseEnter(sender, e)
    End Sub

    Private Sub miCalendarWidget_MouseLeave(sender As Object, e As EventArgs) Handles miCalendarWidget.MouseLeave
        UserspecificToolStripMouseLeave(sender, e)
    End Sub

    Private Sub miUserspecificUserUrlaubsplan_Click(sender As Object, e As EventArgs) Handles miUserspecificUserUrlaubsplan.Click
        CType(sender, ToolStripItem).Enabled = False
        miUrlaubsplan.PerformClick()
        CType(sender, ToolStripItem).Enabled = True
    End Sub

    Private Sub miUserspecificUserUrlaubsplan_MouseEnter(sender As Object, e As EventArgs) Handles miUserspecificUserUrlaubsplan.MouseEnter
        UserspecificToolStripMouseEnter(sender, e)
    End Sub

    Private Sub miUserspecificUserUrlaubsplan_MouseLeave(sender As Object, e As EventArgs) Handles miUserspecificUserUrlaubsplan.MouseLeave
        UserspecificToolStripMouseLeave(sender, e)
    End Sub

    Private Sub miUserspecificUserTerminkalender_Click(sender As Object, e As EventArgs) Handles miUserspecificUserTerminkalender.Click
        CType(sender, ToolStripItem).Enabled = False
        miKalender.PerformClick()
        CType(sender, ToolStripItem).Enabled = True
    End Sub

    Private Sub miUserspecificUserTerminkalender_MouseEnter(sender As Object, e As EventArgs) Handles miUserspecificUserTerminkalender.MouseEnter
        UserspecificToolStripMouseEnter(sender, e)
    End Sub

    Private Sub miUserspecificUserTerminkalender_MouseLeave(sender As Object, e As EventArgs) Handles miUserspecificUserTerminkalender.MouseLeave
        UserspecificToolStripMouseLeave(sender, e)
    End Sub

    Private Sub miUserspecificUserAbwesenheit_Click(sender As Object, e As EventArgs) Handles miUserspecificUserAbwesenheit.Click
        CType(sender, ToolStripItem).Enabled = False
        miAbwesenheit.PerformClick()
        CType(sender, ToolStripItem).Enabled = True
    End Sub

    Private Sub miUserspecificUserAbwesenheit_MouseEnter(sender As Object, e As EventArgs) Handles miUserspecificUserAbwesenheit.MouseEnter
        UserspecificToolStripMouseEnter(sender, e)
    End Sub

    Private Sub miUserspecificUserAbwesenheit_MouseLeave(sender As Object, e As EventArgs) Handles miUserspecificUserAbwesenheit.MouseLeave
        UserspecificToolStripMouseLeave(sender, e)
    End Sub

    Private Sub miUserspecificUserTurAbw_Click(sender As Object, e As EventArgs) Handles miUserspecificUserTurAbw.Click
        CType(sender, ToolStripItem).Enabled = False
        miTurnusabweichungen.PerformClick()
        CType(sender, ToolStripItem).Enabled = True
    End Sub

    Private Sub miUserspecificUserTurAbw_MouseEnter(sender As Object, e As EventArgs) Handles miUserspecificUserTurAbw.MouseEnter
        UserspecificToolStripMouseEnter(sender, e)
    End Sub

    Private Sub miUserspecificUserTurAbw_MouseLeave(sender As Object, e As EventArgs) Handles miUserspecificUserTurAbw.MouseLeave
        UserspecificToolStripMouseLeave(sender, e)
    End Sub

    Private Sub miUserspecificUserMitarbeiter_Click(sender As Object, e As EventArgs) Handles miUserspecificUserMitarbeiter.Click
        CType(sender, ToolStripItem).Enabled = False
        miMember.PerformClick()
        CType(sender, ToolStripItem).Enabled = True
    End Sub

    Private Sub miUserspecificUserMitarbeiter_MouseEnter(sender As Object, e As EventArgs) Handles miUserspecificUserMitarbeiter.MouseEnter
        UserspecificToolStripMouseEnter(sender, e)
    End Sub

    Private Sub miUserspecificUserMitarbeiter_MouseLeave(sender As Object, e As EventArgs) Handles miUserspecificUserMitarbeiter.MouseLeave
        UserspecificToolStripMouseLeave(sender, e)
    End Sub

#End Region

#Region "    Functions"


#End Region


    ''' <summary>
    ''' The setter keeps all three display buttons' Enabled equal to the inverse of the flag.
    ''' Setting True disables Add, SaveLayout and LoadLayout, and setting False enables all three
    ''' again.
    ''' </summary>
    Public Property DisplayBusy As Boolean
        Get
            Return prv_DisplayBusy
        End Get
        Set(value As Boolean)
            prv_DisplayBusy = value
            Me.tscmdDienstplanDisplayAdd.Enabled = Not value
            Me.tscmdDienstplanDisplaySaveLayout.Enabled = Not value
            Me.tscmdDienstplanDisplayLoadLayout.Enabled = Not value
        End Set
    End Property

    Private Sub tscmdDienstplanDisplayAdd_Click(sender As Object, e As EventArgs) Handles tscmdDienstplanDisplayAdd.Click
        ' The flag is set before the Try, so the Finally below always runs after the buttons have
        ' been disabled.
        Me.DisplayBusy = True
        Try
            ' The WaitCursor is disposed when the Using block ends, even if AddNewDisplay throws,
            ' so it is released before any error message appears.
            Using waitCursor = New WaitCursor
                DienstplanDisplay.Anzeige.AddNewDisplay(True)
            End Using

        Catch ex As Exception
            ' The exception is shown to the user and not rethrown, so the event handler always
            ' returns normally.
            Base.ShowMessage.ShowMessage.Exception(ex, "Fehler beim Erstellen einer neuen Anzeige.")
        Finally
            ' This re-enables the buttons whether the new display was created or creation failed.
            Me.DisplayBusy = False
        End Try

    End Sub

    Private Sub tscmdDienstplanDisplaySaveLayout_Click(sender As Object, e As EventArgs) Handles tscmdDienstplanDisplaySaveLayout.Click
        Me.DisplayBusy = True
        Try
            Using waitCursor = New WaitCursor
                ' SaveLayout runs inside the Using block, so the WaitCursor is in place for the
                ' whole save.
                DienstplanDisplay.Anzeige.SaveLayout()
            End Using
            ' This confirmation appears only when SaveLayout returned without an exception, after
            ' the WaitCursor has already been disposed.
            ShowMessage.ShowMessage.Information("Layout wurde gespeichert.")

        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Fehler beim Speichern des Anzeigenlayouts.")
        Finally
            ' Clearing the flag here re-enables all three display buttons after both a successful
            ' and a failed save.
            Me.DisplayBusy = False
        End Try
    End Sub

    Private Sub tscmdDienstplanDisplayLoadLayout_Click(sender As Object, e As EventArgs) Handles tscmdDienstplanDisplayLoadLayout.Click
        Me.DisplayBusy = True
        Try
            Using waitCursor = New WaitCursor
                DienstplanDisplay.Anzeige.LoadLayout()
            End Using
            ' This confirmation appears only after LoadLayout returned without throwing. On
            ' failure the Catch shows the error instead.
            ShowMessage.ShowMessage.Information("Layout wurde geladen.")

        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Fehler beim Laden des Anzeigenlayouts.")
        Finally
            ' Clearing the flag here re-enables the toolbar after a load, whatever its outcome.
            Me.DisplayBusy = False
        End Try
    End Sub

    'Form Overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on an explicit Dispose call (disposing True) and only
            ' when the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The Finally makes sure the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
