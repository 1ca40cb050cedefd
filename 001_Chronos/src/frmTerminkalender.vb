' Shows a company group's appointments in a calendar, lets the user create, edit, recolor and
' delete them, and writes the changes back on save. CalItems is the working set: ReloadForm fills
' it from the database, and PlaceEvents copies into Cal only those items that intersect the
' current view. Holidays and birthdays are built new on every placement as locked items with
' ItemID -1, so saving and the close prompt leave them out. Edits never touch the database
' directly; they only set IsSaved to False or ToDelete to True, and tscmdSave_Click writes those
' flags out. The ATFormReloading flag keeps option and range handlers from acting while the form
' reloads.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Windows.Forms.Calendar
Imports Base
Imports Base.Extensions
Imports DRATEREX

Public Class frmTerminkalender
  ''' <summary>
  ''' The member order must match the entries of tscbZeitspanne, because SelectedIndex is compared
  ''' with these values directly: 0 is Week, 1 is TwoWeeks and 2 is Month.
  ''' </summary>
  Private Enum enViewRange
    Week
    TwoWeeks
    Month
  End Enum

  ''' <summary>
  ''' intHoveredItemID holds the ItemID whose hover tip was built last, so Cal_MouseMove does not
  ''' rebuild the tip while the mouse stays on the same item; 0 means no tip is tracked.
  ''' </summary>
  Dim intHoveredItemID As Integer = 0, HoveredItem As CalendarItem
  ''' <summary>
  ''' Company colour read in Load; cal_ItemCreating applies it to new items only when its ARGB value
  ''' is not 0.
  ''' </summary>
  Dim colFirma As Color
  ''' <summary>
  ''' Set to Nothing when birthdays are switched off; CreateBirthdayAndAnniversaryItems reads its
  ''' columns 0 to 4 by position.
  ''' </summary>
  Dim dtBirthdays As DataTable

  ''' <summary>
  ''' Holds every loaded or newly created appointment, including those outside the visible range and
  ''' those marked ToDelete, so saving and the close check can see them all.
  ''' </summary>
  Private ReadOnly CalItems As New List(Of CalendarItem)

  Private Sub frmTerminkalender_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    Dim strMsg As String = ""
    ' Generated holiday and birthday items have ItemID -1 and are never added to CalItems, and the
    ' ItemID check keeps any such item out of the prompt.
    For Each appointment As CalendarItem In CalItems
      If Not appointment.IsSaved _
      AndAlso appointment.ItemID > -1 Then
        strMsg &= "Termin: '" & appointment.Text & "'" & Environment.NewLine
      End If
    Next

    If strMsg.Length > 0 Then
      Select Case ShowMessage.ShowMessage.SaveChanges("Die folgenden Einträge wurden noch nicht gespeichert:" & Environment.NewLine & Environment.NewLine & strMsg)
        Case DialogResult.Yes
          ' Saving runs through the toolbar button so the same rights and edition checks apply; if
          ' those checks abort, the form still closes.
          tscmdSave.PerformClick()
        Case DialogResult.No
          'Do Noting
        Case DialogResult.Cancel
          e.Cancel = True
          Exit Sub
      End Select
    End If
  End Sub


  Public Sub New()

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()
    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    MV.DayBackgroundColor = ColorTable.Background.Form_Light
    tsHeader.BackColor = ColorTable.Background.Form_Light
    ssMain.BackColor = ColorTable.Background.Form_Light

    tscbZeitspanne.BackColor = ColorTable.Background.Label_Normal

    tsActions.Renderer = New ToolstripW10Renderer

    mickAutostart.Checked = CurrentUser.Settings.Kalender.Autostart
    mickShowFeiertage.Checked = CurrentUser.Settings.Kalender.ShowFeiertage
    mickShowBirthdays.Checked = CurrentUser.Settings.Kalender.ShowBirthdays

    ' The stored index selects the view range; when it leaves the combo text empty, the two-week
    ' range at index 1 is used.
    tscbZeitspanne.SelectedIndex = CurrentUser.Settings.Kalender.ViewRange

    If tscbZeitspanne.Text = "" Then
      tscbZeitspanne.SelectedIndex = 1
    End If

    ' The overview starts one month back, so the previous month stays visible next to the
    ' selection.
    Dim startDate As Date = Now.ToStartOfMonth.AddMonths(-1)
    MV.ViewStart = startDate

    Select Case tscbZeitspanne.SelectedIndex
      Case enViewRange.Week
        MV.SelectionMode = MonthView.MonthViewSelection.Week
        MV.SelectionStart = Now.ToStartOfWeek
        MV.SelectionEnd = Now.ToEndOfWeek

      Case enViewRange.TwoWeeks
        MV.SelectionMode = MonthView.MonthViewSelection.Custom
        MV.SelectionStart = Now.ToStartOfWeek
        MV.SelectionEnd = Now.ToEndOfWeek.AddDays(7)

      Case enViewRange.Month
        MV.SelectionMode = MonthView.MonthViewSelection.MonthView

        ' Tries the first eight days of the month in turn and keeps the first start date that MV
        ' accepts without throwing; if all eight throw, the previous SelectionStart is kept.
        For i As Integer = 0 To 7
          Try
            MV.SelectionStart = Now.ToStartOfMonth.AddDays(i)

          Catch ex As Exception
            Continue For
          End Try

          Exit For
        Next

        MV.SelectionEnd = Now.ToEndOfMonth
    End Select


  End Sub

  Private Sub frmKalender_Load(sender As Object, e As EventArgs) Handles Me.Load
    MV.Font = Font
    Cal.Font = Font

    ' Hands the status-bar label to the shared UsernameLabel so the user name is shown there.
    UsernameLabel = tslblUsername

    colFirma = Color.FromArgb(Query.Firma.GetFarbe(CompanyId))

  End Sub


  Private Sub frmTerminkalender_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    ' Painting the form first means it appears before the wait cursor and the database load in
    ' ReloadForm.
    Refresh()
    ReloadForm()
  End Sub

  Private Sub ReloadForm()
    Using New WaitCursor
      ' Blocks the option and range handlers while lists are cleared and refilled, so they do not
      ' save settings or reload recursively.
      ATFormReloading = True

      ' Both lists are cleared because CalItems holds the data and Cal.Items only the visible
      ' copies; keeping either would show duplicates after the reload.
      CalItems.Clear()
      Cal.Items.Clear()

      CalItems.AddRange(Query.Terminkalender.GetItemsByFG(Cal, CurrentUser.CompanyGroupNr))

      If mickShowBirthdays.Checked Then
        dtBirthdays = Query.Auswertungen.GetBirthdays(CompanyId)
      Else
        dtBirthdays = Nothing
      End If

      ' Called here and from cal_LoadItems, so the same filtering applies whether the data changed
      ' or only the view moved.
      PlaceEvents()

      ATFormReloading = False
    End Using
  End Sub

  Private Sub PlaceEvents()
    For Each clItem As CalendarItem In CalItems
      If Cal.ViewIntersects(clItem) _
      AndAlso Not clItem.ToDelete Then
        Cal.Items.Add(clItem)
      End If
    Next

    ' Holidays and birthdays are appended only to Cal.Items, never to CalItems, so they are
    ' rebuilt for each view and never saved.
    Cal.Items.AddRange(CreateFeiertagsItems(Cal))
    Cal.Items.AddRange(CreateBirthdayAndAnniversaryItems(Cal))
  End Sub

  Private Function CreateFeiertagsItems(calView As Windows.Forms.Calendar.Calendar) As List(Of CalendarItem)
    Dim lstCalItems As New List(Of CalendarItem)

    If Not mickShowFeiertage.Checked Then
      Return lstCalItems
    End If

    Dim dat As Date = calView.ViewStart
    ' Walks the view day by day and makes one read-only red item for each day where GetFeiertag
    ' returns a non-empty name.
    Do While dat <= calView.ViewEnd
      Dim strFeiertag As String = dat.GetFeiertag(False)

      If Not String.IsNullOrEmpty(strFeiertag) Then
        lstCalItems.Add(CreateReadOnlyCalendarItem(calView, dat, strFeiertag, Color.Red))
      End If

      dat = dat.AddDays(1)
    Loop

    Return lstCalItems
  End Function

  Private Function CreateBirthdayAndAnniversaryItems(calView As Windows.Forms.Calendar.Calendar) As List(Of CalendarItem)
    Dim lstCalItems As New List(Of CalendarItem)

    If Not dtBirthdays.HasRows Then Return lstCalItems

    For Each r As DataRow In dtBirthdays.Rows
      ' Name is built from column 1, a space, then column 0; column 2 is the birthday, column 3
      ' the base date for the Jubiläum and column 4 an optional last date for it.
      Dim strName As String = r(1).ToString & " " & r(0).ToString

      Dim dBirthday As Date
      Dim dAnniversary As Date
      Dim calItem As CalendarItem

      'Jubiläum
      If Not IsDBNull(r(3)) Then
        dBirthday = r(3)

        ' With no value in column 4, Date.MaxValue lets every anniversary through the date check
        ' below.
        dAnniversary = Date.MaxValue
        If Not IsDBNull(r(4)) Then
          dAnniversary = r(4)
        End If

        calItem = CreateSpecialDayItem(calView, dBirthday, "Jubiläum")

        If calItem IsNot Nothing Then
          ' An anniversary shows only if it falls on or before the date in column 4; e.g. a column
          ' 4 date of 30 Jun 2020 hides the anniversary on 1 Jul 2021.
          If calItem.StartDate.Date <= dAnniversary.Date Then
            calItem.Text += " von " & strName
            ' Body holds only the year count from CreateSpecialDayItem, so a Body of "10" becomes
            ' "… hat heute das 10. Jubiläum!".
            calItem.Body = strName & " hat heute das " & calItem.Body & ". Jubiläum!"

            lstCalItems.Add(calItem)
          End If
        End If
      End If

      'Geburtstag
      If Not IsDBNull(r(2)) Then
        dBirthday = r(2)

        calItem = CreateSpecialDayItem(calView, dBirthday, "Geburtstag")

        If calItem IsNot Nothing Then
          calItem.Text += " von " & strName
          ' Body "34" becomes "… hat heute den 34. Geburtstag!"; Text becomes e.g. "34. Geburtstag
          ' von" followed by the name.
          calItem.Body = strName & " hat heute den " & calItem.Body & ". Geburtstag!"

          lstCalItems.Add(calItem)
        End If
      End If
    Next

    Return lstCalItems
  End Function

  Private Function CreateSpecialDayItem(calView As Windows.Forms.Calendar.Calendar, specialDay As Date, specialDayName As String) As CalendarItem
    ' Dates on or before 1 Jan 1900 are ignored, and Nothing is returned.
    If specialDay > #1/1/1900# Then
      ' Moves the month and day into the view's start year and end year, clamping the day to that
      ' month's length; a 29 Feb 1980 date in 2023 becomes 28 Feb 2023.
      Dim dViewStartSD As New Date(calView.ViewStart.Year, specialDay.Month, Math.Min(specialDay.Day, Date.DaysInMonth(calView.ViewStart.Year, specialDay.Month)))
      Dim dViewEndSD As New Date(calView.ViewEnd.Year, specialDay.Month, Math.Min(specialDay.Day, Date.DaysInMonth(calView.ViewEnd.Year, specialDay.Month)))

      ' Two candidates cover views that span a year change: for a view from 28 Dec 2023 to 7 Jan
      ' 2024 and a date of 3 Jan 1990, 3 Jan 2023 misses, 3 Jan 2024 hits, and the year count is
      ' 34.
      If calView.ViewIntersects(dViewStartSD.ToStartOfDay, dViewStartSD.ToEndOfDay) Then
        Dim diffYears = dViewStartSD.Year - specialDay.Year
        Return CreateReadOnlyCalendarItem(calView, dViewStartSD, String.Format("{0}. {1}", diffYears, specialDayName), Color.Green, diffYears.ToString)

      ElseIf calView.ViewIntersects(dViewEndSD.ToStartOfDay, dViewEndSD.ToEndOfDay) Then
        Dim diffYears = dViewEndSD.Year - specialDay.Year
        Return CreateReadOnlyCalendarItem(calView, dViewEndSD, String.Format("{0}. {1}", diffYears, specialDayName), Color.Green, diffYears.ToString)

      End If
    End If

    Return Nothing
  End Function

  Private Function CreateReadOnlyCalendarItem(calView As Windows.Forms.Calendar.Calendar, day As Date, subject As String, itemColor As Color, Optional body As String = "") As CalendarItem
    ' ItemID -1, inDatabase False and Locked True keep the item out of saving, the close prompt,
    ' editing, colouring and deleting; the hatch pattern sets it apart from real appointments.
    Dim item As New CalendarItem(calView, day.ToStartOfDay, day.ToEndOfDay, subject) With {
      .ItemID = -1,
      .inDatabase = False,
      .Pattern = HatchStyle.BackwardDiagonal,
      .PatternColor = itemColor,
      .Body = body,
      .Locked = True
    }
    item.ApplyColor(itemColor)
    item.ForeColor.Invert_BW(itemColor)
    Return item
  End Function

#Region "MENÜ-Kontextmenü"

  Public Sub Items_EditDetails()
    ' Opens one frmTermin dialog per selected unlocked item, one after another; Cancel on one
    ' dialog leaves that item unchanged and the loop moves on.
    For Each appointment As CalendarItem In Cal.GetSelectedItems()
      If appointment.Locked Then Continue For

      Dim f As New frmTermin(appointment)

      If f.ShowDialog(Me) = DialogResult.OK Then
        With appointment
          .StartDate = f._CalendarItem.StartDate
          .EndDate = f._CalendarItem.EndDate
          .Text = f._CalendarItem.Text
          .Body = f._CalendarItem.Body
          .LastEditor = f._CalendarItem.LastEditor
          .DateUpdate = f._CalendarItem.DateUpdate
          .BackgroundColor = f._CalendarItem.BackgroundColor
          .ForeColor = f._CalendarItem.ForeColor

          ' Only marked unsaved here; the change reaches the database through tscmdSave_Click.
          .IsSaved = False

          Cal.Invalidate(appointment)
        End With
      End If
    Next
  End Sub

  Private Sub SendReminders()
    For Each appointment As CalendarItem In Cal.GetSelectedItems
      ' Opens one mail window per selected item; the " 23:59:59" suffix is cut from the end date
      ' so all-day ends show only the date.
      Dim f As New frmMail("Erinnerung: " & appointment.Text, "Beginn:" & vbTab & appointment.StartDate & Environment.NewLine &
                                                              "Ende:" & vbTab & vbTab & Replace(appointment.EndDate.ToString, " 23:59:59", "") & Environment.NewLine &
                                                              Environment.NewLine & appointment.Body)
      GUI.MDIParent.OpenMDIChild(f)
    Next
  End Sub

  Public Sub Items_Colorize()
    Dim dlg As New ColorDialog
    If dlg.ShowDialog = DialogResult.OK Then
      SetItemColor(dlg.Color)
    End If
  End Sub


#End Region


#Region "Control"
  Private Sub mv_SelectionChanged(sender As Object, e As EventArgs) Handles MV.SelectionChanged
    ' Like the constructor, shifts the start forward by up to seven days until SetViewRange stops
    ' throwing; the end stays at MV.SelectionEnd.
    For i As Integer = 0 To 7
      Try
        Cal.SetViewRange(MV.SelectionStart.AddDays(i), MV.SelectionEnd)
      Catch ex As Exception
        Continue For
      End Try

      Exit For
    Next
  End Sub


  Private Sub Cal_Click(sender As Object, e As EventArgs) Handles Cal.Click
    ' Colouring needs at least one selected item, and a reminder needs exactly one.
    tscmdColItem.Enabled = (Cal.GetSelectedItems().Count > 0)
    tscmdSendReminder.Enabled = (Cal.GetSelectedItems().Count = 1)
  End Sub

  Private Sub cal_ItemDoubleClick(sender As Object, e As CalendarItemEventArgs) Handles Cal.ItemDoubleClick
    If e.Item.Locked Then Exit Sub

    Items_EditDetails()
  End Sub

  Private Sub Cal_ItemDeleted(sender As Object, e As CalendarItemEventArgs) Handles Cal.ItemDeleted
    ' Items that were never stored can simply be dropped; stored ones are flagged so the next save
    ' deletes them in the database.
    If Not e.Item.inDatabase Then
      CalItems.Remove(e.Item)
    Else
      e.Item.ToDelete = True
      e.Item.IsSaved = False
    End If
  End Sub

  Private Sub Cal_ItemMouseHover(sender As Object, e As CalendarItemEventArgs) Handles Cal.ItemMouseHover

  End Sub

  Private Sub Cal_MouseMove(sender As Object, e As MouseEventArgs) Handles Cal.MouseMove
    HoveredItem = Cal.ItemAt(e.Location)
    If HoveredItem Is Nothing Then
      If HoverTip.Exists(Cal) Then
        HoverTip.RemoveFrom(Cal)
        intHoveredItemID = 0
      End If
      Exit Sub
    End If

    With HoveredItem
      ' Same item as last time: the tip already shows its text, so nothing is rebuilt.
      If intHoveredItemID = .ItemID Then

      Else
        If HoverTip.Exists(Cal) Then
          HoverTip.RemoveFrom(Cal)
          ' The ID is recorded only when a previous tip was removed; for the first tip
          ' intHoveredItemID stays 0.
          intHoveredItemID = .ItemID
        End If

        Dim dEndDate As Date = .EndDate
        ' An end time of 23:59:59 marks an all-day end, so only the date is shown.
        If dEndDate.ToString("HH:mm:ss") = "23:59:59" Then
          dEndDate = dEndDate.Date
        End If

        Dim strHover As String = "Betreff: " & .Text.ToString & Environment.NewLine & Environment.NewLine &
               "Start: " & .StartDate & Environment.NewLine &
               "Ende:  " & dEndDate

        If .Body.Length > 0 Then
          strHover &= Environment.NewLine & Environment.NewLine & "Text:  " & .Body
        End If
        HoverTip.AttachTo(Cal, strHover, PriorityLevel.Normal)
      End If
    End With

  End Sub


  Private Sub cal_LoadItems(sender As Object, e As CalendarLoadEventArgs) Handles Cal.LoadItems
    ' Raised by Cal when its view range changes; PlaceEvents adds the items for the new range.
    PlaceEvents()
  End Sub

  Private Sub cal_ItemTextEditing(sender As Object, e As CalendarItemCancelEventArgs) Handles Cal.ItemTextEditing

  End Sub

  Private Sub Cal_ItemTextEdited(sender As Object, e As CalendarItemCancelEventArgs) Handles Cal.ItemTextEdited
    e.Item.IsSaved = False
    e.Item.LastEditorID = UserID
    e.Item.LastEditor = Username
    e.Item.DateUpdate = Now

    ' Subjects are cut to the first 100 characters; a 120-character subject keeps 100.
    e.Item.Text = Mid(e.Item.Text, 1, 100)
  End Sub

  Private Sub cal_ItemCreating(sender As Object, e As CalendarItemCancelEventArgs) Handles Cal.ItemCreating
    ' An ARGB value of 0 means no company colour, and the control's default colours are kept.
    If colFirma.ToArgb <> 0 Then
      e.Item.ApplyColor(colFirma)
      e.Item.ForeColor.Invert_BW(colFirma)
    End If
  End Sub

  Private Sub Cal_ItemCreated(sender As Object, e As CalendarItemCancelEventArgs) Handles Cal.ItemCreated
    e.Item.IsSaved = False
    e.Item.LastEditorID = UserID
    e.Item.LastEditor = Username
    e.Item.DateUpdate = Now

    e.Item.Text = Mid(e.Item.Text, 1, 100)

    ' New items join CalItems here, so saving and the close prompt see them.
    CalItems.Add(e.Item)
  End Sub
#End Region


#Region "MENÜ"


  Private Sub cmCal_Opening(sender As Object, e As CancelEventArgs) Handles cmCal.Opening
    Dim intCountSelItems As Integer = Cal.GetSelectedItems().Count

    ' With one selection, editing actions need an unlocked item; with several selected, they stay
    ' enabled and each action skips locked items itself.
    Dim boEnableMenuEntitys As Boolean = (intCountSelItems = 1) AndAlso Not Cal.GetSelectedItems(0).Locked

    Select Case intCountSelItems
      Case 0, 1
        miDel.Text = "Termin löschen"
      Case Is > 1
        miDel.Text = "Termine löschen"
    End Select

    miNew.Enabled = (intCountSelItems = 0)
    miSendReminder.Enabled = (intCountSelItems = 1)
    miEdit.Enabled = (intCountSelItems = 1) AndAlso (boEnableMenuEntitys)
    ' Zero selected disables the entry, one depends on the lock, and more than one enables it.
    miDel.Enabled = If(intCountSelItems = 1, (boEnableMenuEntitys), intCountSelItems > 1)
    miColorize.Enabled = If(intCountSelItems = 1, (boEnableMenuEntitys), intCountSelItems > 1)
    miEditDetails.Enabled = If(intCountSelItems = 1, (boEnableMenuEntitys), intCountSelItems > 1)
  End Sub

  Private Sub miEdit_Click(sender As Object, e As EventArgs) Handles miEdit.Click
    Cal.ActivateEditMode()
  End Sub

  Private Sub miDel_Click(sender As Object, e As EventArgs) Handles miDel.Click
    For Each appointment As CalendarItem In Cal.GetSelectedItems()
      If appointment.Locked Then Continue For

      ' Removed from the view at once; the ToDelete flag keeps PlaceEvents from adding it back
      ' before the save.
      Cal.Items.Remove(appointment)

      appointment.ToDelete = True
      appointment.IsSaved = False
    Next
  End Sub

  Private Sub miEditDetails_Click(sender As Object, e As EventArgs) Handles miEditDetails.Click
    Items_EditDetails()
  End Sub

  Private Sub miColorize_Click(sender As Object, e As EventArgs) Handles miColorize.Click
    Items_Colorize()
  End Sub

  Private Sub miNew_Click(sender As Object, e As EventArgs) Handles miNew.Click
    If Cal.AllowNew Then
      ' Creates the item on the current time selection; cal_ItemCreating and Cal_ItemCreated then
      ' colour it, stamp it and add it to CalItems.
      Cal.CreateItemOnSelection(String.Empty, True)
    End If
  End Sub

  Private Sub miSendReminder_Click(sender As Object, e As EventArgs) Handles miSendReminder.Click
    SendReminders()
  End Sub

#End Region

  Private Sub tscbZeitspanne_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscbZeitspanne.SelectedIndexChanged
    If ATFormReloading Then Exit Sub

    Dim dViewStart As Date = Cal.ViewStart.ToStartOfWeek()

    ' The new end is counted from the current MV start: a week ends at the end of start+6 days,
    ' two weeks at start+13 days, a month at start plus one month.
    Select Case tscbZeitspanne.SelectedIndex
      Case enViewRange.Week
        MV.SelectionMode = MonthView.MonthViewSelection.Week
        MV.SelectionEnd = MV.SelectionStart.AddDays(6).ToEndOfDay

      Case enViewRange.TwoWeeks
        MV.SelectionMode = MonthView.MonthViewSelection.Custom
        MV.SelectionEnd = MV.SelectionStart.AddDays(13).ToEndOfDay

      Case enViewRange.Month
        MV.SelectionMode = MonthView.MonthViewSelection.MonthView
        MV.SelectionEnd = MV.SelectionStart.AddMonths(1).ToEndOfDay
    End Select

    ' Stores the index as the user's setting, which the constructor reads again next time.
    CurrentUser.Settings.Kalender.ViewRange = tscbZeitspanne.SelectedIndex
  End Sub

  Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
    ReloadForm()
    ' Reapplies the MV selection to Cal after the reload so the view matches the range picker.
    Cal.SetViewRange(MV.SelectionStart, MV.SelectionEnd)
  End Sub

  Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click
    ' The rights check applies only when calendar rights are not switched off for the company;
    ' otherwise the edition check decides.
    If Not Chronos.Settings.Settings.Companys(CompanyId).DeactivateCalRights _
    AndAlso Not CurrentUser.Rights.HasRight(402) Then
      ShowMessage.ShowMessage.Information("Sie haben keine Schreibrechte für den Terminkalender. ")
      Exit Sub
    Else
      If Not Edition.Check(SoftwareEdition.Professional, "") Then Exit Sub
    End If

    Using New WaitCursor
      ' Save, refresh and print stay disabled until the loop and the reload are done.
      tscmdSave.Enabled = False
      tscmdRefresh.Enabled = False
      tscmdPrint.Enabled = False

      Dim dtItems As DataTable = NewDT.Terminkalender.GetItems

      For Each appointment As CalendarItem In CalItems
        ' Read-only generated items are skipped even if they somehow reach CalItems.
        If appointment.ItemID = -1 Then Continue For

        ' Changed items that are not flagged for deletion are written; deleted ones go through
        ' DelItem; saved items are left alone.
        If Not appointment.IsSaved AndAlso Not appointment.ToDelete Then
          Query.Terminkalender.SetItem(appointment)
          appointment.IsSaved = True

        ElseIf appointment.ToDelete Then
          Query.Terminkalender.DelItem(appointment)
          appointment.IsSaved = True
        End If
      Next
      ' New items get their IDs from the database, so later edits update them instead of inserting them again.
      ReloadForm()

      tscmdSave.Enabled = True
      tscmdRefresh.Enabled = True
      tscmdPrint.Enabled = True
    End Using
  End Sub


#Region "Toolstrip - Kalendereinträge werden geändert"

  Private Sub tscmdColItem_ButtonClick(sender As Object, e As EventArgs) Handles tscmdColItem.ButtonClick
    Dim dlg As New ColorDialog
    ' Same dialog path as Items_Colorize; both end in SetItemColor.
    If dlg.ShowDialog = DialogResult.OK Then
      SetItemColor(dlg.Color)
    End If
  End Sub

  Private Sub SetItemColor(c As Color)
    For Each appointment As CalendarItem In Cal.GetSelectedItems()
      ' Locked items such as holidays and birthdays keep their colour.
      If appointment.Locked Then Continue For

      With appointment
        .ApplyColor(c)

        ' The foreground is set through Invert_BW, based on the new background colour.
        .ForeColor.Invert_BW(c)

        .IsSaved = False
        .LastEditorID = UserID
        .LastEditor = Username
        .DateUpdate = Now

        ' Repaints only this item so the colour shows before saving.
        Cal.Invalidate(appointment)
      End With
    Next
  End Sub

  Private Sub miRed_Click(sender As Object, e As EventArgs) Handles miRed.Click
    SetItemColor(Color.Red)
  End Sub

  Private Sub miGreen_Click(sender As Object, e As EventArgs) Handles miGreen.Click
    SetItemColor(Color.Green)
  End Sub

  Private Sub miBlue_Click(sender As Object, e As EventArgs) Handles miBlue.Click
    SetItemColor(Color.Blue)
  End Sub

  Private Sub miYellow_Click(sender As Object, e As EventArgs) Handles miYellow.Click
    SetItemColor(Color.Yellow)
  End Sub

  Private Sub miWhite_Click(sender As Object, e As EventArgs) Handles miWhite.Click
    SetItemColor(Color.White)
  End Sub

  Private Sub miBlack_Click(sender As Object, e As EventArgs) Handles miBlack.Click
    SetItemColor(Color.Black)
  End Sub

  Private Sub miNoColor_Click(sender As Object, e As EventArgs) Handles miNoColor.Click
    ' SystemColors.Control serves as the "no colour" choice.
    SetItemColor(SystemColors.Control)
  End Sub

#End Region

  Private Sub tscmdSendReminder_Click(sender As Object, e As EventArgs) Handles tscmdSendReminder.Click
    SendReminders()
  End Sub

#Region "Optionen"

  Private Sub mickAutostart_Click(sender As Object, e As EventArgs) Handles mickAutostart.Click

  End Sub

  Private Sub mickAutostart_CheckedChanged(sender As Object, e As EventArgs) Handles mickAutostart.CheckedChanged
    ' Saved only on user changes; during reload the checkbox state is being restored, not changed.
    If Not ATFormReloading Then CurrentUser.Settings.Kalender.Autostart = mickAutostart.Checked
  End Sub


  Private Sub mickShowFeiertage_Click(sender As Object, e As EventArgs) Handles mickShowFeiertage.Click

  End Sub

  Private Sub mickShowFeiertage_CheckedChanged(sender As Object, e As EventArgs) Handles mickShowFeiertage.CheckedChanged
    If Not ATFormReloading Then
      CurrentUser.Settings.Kalender.ShowFeiertage = mickShowFeiertage.Checked
      ' Reloads so holiday items are added or removed at once.
      ReloadForm()
    End If
  End Sub


  Private Sub mickShowBirthdays_Click(sender As Object, e As EventArgs) Handles mickShowBirthdays.Click

  End Sub

  Private Sub mickShowBirthdays_CheckedChanged(sender As Object, e As EventArgs) Handles mickShowBirthdays.CheckedChanged
    If Not ATFormReloading Then
      CurrentUser.Settings.Kalender.ShowBirthdays = mickShowBirthdays.Checked
      ' Reloads so the birthday table is fetched again or cleared, and the items change with it.
      ReloadForm()
    End If
  End Sub

#End Region


#Region "Print"

  Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
    ' Disabled until ShowPrintDialog finishes so a second print cannot start.
    tscmdPrint.Enabled = False

    pDlg.Document = pDoc

    ' The worker thread only calls ShowPrintDialog, which marshals itself back to the UI thread
    ' through Invoke and blocks the worker until the dialogs close.
    Dim Thread1 As New Thread(AddressOf ShowPrintDialog)
    Thread1.Start()
  End Sub

  Delegate Sub ShowPrintDialogDelegate()
  Private Sub ShowPrintDialog()
    ' Dialogs and controls must be touched on the UI thread, so a call from the worker is passed
    ' on there and runs again.
    If Me.InvokeRequired Then
      Dim d As New ShowPrintDialogDelegate(AddressOf ShowPrintDialog)
      Me.Invoke(d)
    Else
      If pDlg.ShowDialog(Me) = DialogResult.OK Then
        pDoc.PrinterSettings = pDlg.PrinterSettings
        pDoc.DocumentName = "Terminkalender " & MV.SelectionStart.Date & " - " & MV.SelectionEnd.Date

        Dim prevdlg As New PrintPreviewDialog
        pDoc.DefaultPageSettings.Landscape = True

        prevdlg.Document = pDoc
        prevdlg.PrintPreviewControl.Zoom = 1
        prevdlg.WindowState = FormWindowState.Maximized

        prevdlg.ShowDialog(Me)
      End If

      ' Re-enabled whether the user printed or cancelled.
      tscmdPrint.Enabled = True
    End If

  End Sub

  Private Sub pDoc_PrintPage(sender As Object, e As PrintPageEventArgs) Handles pDoc.PrintPage
    ' Title and picture start at half the top and left margins, which places them further out than
    ' the margin bounds.
    Dim YPos As Integer = e.MarginBounds.Top \ 2

    Dim XPos As Integer = e.MarginBounds.Left \ 2
    Dim fntbold As New Font(Font, FontStyle.Bold)

    Dim strTitle As String = "Terminkalender von " & Cal.ViewStart.Date & " bis " & Cal.ViewEnd.Date
    GridPrinter.DrawText(e.Graphics, strTitle, fntbold, Brushes.Black, New RectangleF(XPos, YPos, 0, 0), Nothing)

    'Datum und Zeit, je rechtsbündig
    Dim strDatumZeit As String = [Date].Now.ToLongDateString() & " " & [Date].Now.ToShortTimeString()
    ' The date and time are placed to the right by subtracting their measured width, scaled by
    ' GridPrinter.TextScale, from the right edge.
    GridPrinter.DrawText(e.Graphics, strDatumZeit, New Font(Font, FontStyle.Regular), Brushes.Black, New RectangleF(e.MarginBounds.Left + (XPos + e.MarginBounds.Width - e.Graphics.MeasureString(strDatumZeit, New Font(Font, FontStyle.Regular), e.MarginBounds.Width).Width / GridPrinter.TextScale(e.Graphics)), YPos, 0, 0), Nothing)

    ' Moves down one and a half title heights before drawing the calendar image.
    YPos += CInt(e.Graphics.MeasureString(strTitle, fntbold, e.MarginBounds.Width).Height * 1.5 / GridPrinter.TextScale(e.Graphics))

    Dim b As Bitmap
    With Cal
      ' The bitmap is as wide as Cal's left offset plus its width, so any part beyond the
      ' control's own width stays blank in the image.
      b = New Bitmap(.Bounds.Location.X + .Bounds.Size.Width, .Height)
      .DrawToBitmap(b, New Rectangle(0, 0, .Width, .Height))
    End With

    'Rechte Linie zeichnen, am rechten Rand. Dient als Signatur, dass am rechten Rand nichts abgeschnitten wurde
    Using g As Graphics = Graphics.FromImage(b)
      g.DrawLine(Pens.Black, b.Width - 1, 0, b.Width - 1, b.Height)
    End Using

    ' The whole calendar goes on one page as a single image; it is not split across pages.
    e.Graphics.DrawImage(b, XPos, YPos)

  End Sub

#End Region

End Class
