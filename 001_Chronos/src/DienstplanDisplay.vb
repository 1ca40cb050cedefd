''' <summary>
''' Dienstplan-Anzeige: Dienstpläne im Präsentations-Modus als Anzeigen (z.B. an einem
''' Wandbildschirm), ihr gespeichertes Layout und die Update-Prüfung des unbeaufsichtigten Programms.
''' </summary>
Friend Module DienstplanDisplay

    ''' <summary>
    ''' Ist mindestens ein Dienstplan als Anzeige offen?
    ''' </summary>
    Public ReadOnly Property IsDisplayMode As Boolean
        Get
            Return Anzeige.Displays.Any
        End Get
    End Property

    Public ReadOnly Anzeige As New Anzeigen

    Friend Class Anzeigen
        Private Const LayoutKey As String = "Dienstplan\DisplayLayout"
        Private LastUpdateCheck As Date = Date.MinValue

        Public ReadOnly Property Displays As List(Of frmDienstplanV2)
            Get
                If GUI.mdlnterface.MDIParent Is Nothing Then Return New List(Of frmDienstplanV2)
                Return GUI.mdlnterface.MDIParent.MdiChildren.OfType(Of frmDienstplanV2).Where(Function(f) f.PresentationMode).ToList
            End Get
        End Property

        ''' <summary>
        ''' Öffnet einen neuen Dienstplan, mit presentation gleich als Anzeige (nur mit dem Modul
        ''' Dienstplan-Anzeige).
        ''' </summary>
        Public Function AddNewDisplay(presentation As Boolean) As frmDienstplanV2
            If presentation AndAlso Not Query.Firma.GetModules(Base.Database.Database.CompanyID).PlannerDisplay Then
                Base.ShowMessage.ShowMessage.LicenseMissing("Dienstplan-Anzeige")
                Return Nothing
            End If
            Dim f As New frmDienstplanV2
            GUI.mdlnterface.MDIParent.OpenMDIChild(f)
            f.PresentationMode = presentation
            Return f
        End Function

        ''' <summary>
        ''' Lage, Größe und Zeitversatz jeder offenen Anzeige in den Benutzereinstellungen speichern.
        ''' </summary>
        Public Sub SaveLayout()
            Dim layout = String.Join("|", Displays.Select(Function(f) String.Join(",", f.Left, f.Top, f.Width, f.Height, f.PlannerDisplay_UnitOffset)))
            If CurrentUser.Settings.Data.ContainsKey(LayoutKey) Then
                CurrentUser.Settings.Data(LayoutKey) = New SettingsDetails(layout, True)
            Else
                CurrentUser.Settings.Data.Add(LayoutKey, New SettingsDetails(layout, True))
            End If
            Settings.Settings.Save(Settings.Settings.SettingsOptions.User)
        End Sub

        ''' <summary>
        ''' Schließt die offenen Anzeigen und öffnet die gespeicherten an ihrer Stelle.
        ''' </summary>
        Public Sub LoadLayout()
            If Not CurrentUser.Settings.Data.ContainsKey(LayoutKey) Then Return
            For Each f In Displays
                f.Close()
            Next
            For Each entry In CurrentUser.Settings.Data(LayoutKey).Value.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim v = entry.Split(","c).Select(Function(s) CInt(s)).ToArray
                Dim f = AddNewDisplay(True)
                If f Is Nothing Then Exit For
                f.Bounds = New Rectangle(v(0), v(1), v(2), v(3))
                f.PlannerDisplay_UnitOffset = v(4)
            Next
        End Sub

        ''' <summary>
        ''' Fragt höchstens einmal pro Stunde den Update-Server und bietet eine neue Version an.
        ''' </summary>
        Public Sub CheckForUpdate()
            If Now < LastUpdateCheck.AddHours(1) Then Return
            LastUpdateCheck = Now
            Dim w = frmVersionInfo.GetNewUpdater(Base.Database.Database.CompanyID)
            If w.UpdateAvailable Then
                Dim f As New frmVersionInfo(True)
                f.WebUpdate = w
                f.ShowDialog(GUI.mdlnterface.MDIParent)
            End If
        End Sub
    End Class

End Module
