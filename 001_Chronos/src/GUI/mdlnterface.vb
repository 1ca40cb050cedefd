Namespace GUI
    ''' <summary>
    ''' Die Oberfläche: das Hauptfenster, der Adminmodus und Menüs und Statusleiste je nach
    ''' angemeldetem Benutzer, seinen Rechten und den Einstellungen seines Betriebs.
    ''' </summary>
    Public Module mdlnterface

        Public MDIParent As frmMain

        ''' <summary>
        ''' Adminmodus (Menüpunkt miPromoteSysAdm): gilt als Systemadministrator, ohne Sperr- und
        ''' Passwortprüfung beim Anmelden.
        ''' </summary>
        Public GodMode As Boolean

        ''' <summary>
        ''' Menüs, Zähler, Schnellmenü und Statusleiste nach An- oder Abmeldung neu setzen.
        ''' </summary>
        Public Sub RefreshInterface()
            Dim f = MDIParent
            If f Is Nothing Then Return
            Dim logged = CurrentUser.IsLoggedOn
            Dim admin = logged AndAlso CurrentUser.IsAdminNow
            Dim userRights = If(logged AndAlso CurrentUser.Rights IsNot Nothing, CurrentUser.Rights.GetFullRightlist, New List(Of Integer))
            Dim has = Function(r As Integer) admin OrElse userRights.Contains(r)

            f.IsReloading = True
            Try
                ' Menüs
                f.miLogin.Available = Not logged
                f.miLogoff.Available = logged
                f.miPasswortAendern.Available = logged
                f.miFirmaWechseln.Available = logged
                ' Die Vorgabe-Betriebs-Nr gilt für die Anmeldung, sie wird nur abgemeldet geändert.
                f.miBetriebsNrAendern.Available = Not logged
                f.miUser.Available = logged
                f.miOptions.Available = logged
                f.miManagement.Available = admin OrElse userRights.Count > 0

                ' Verwaltung: Anträge, Mitarbeiter und Auswertungen nach Rechten, Stammdaten für Administratoren.
                f.miAbwBestaetigung.Available = has(Rights.Absence.Confirm)
                f.miAnwBestaetigen.Available = has(Rights.Deviation.Confirm)
                f.miMember.Available = has(Rights.Member.Manage)
                f.miDruckmanager.Available = has(Rights.PrintManager.MonthlyReports)
                f.miReports.Available = admin OrElse userRights.Exists(Function(r) r >= Rights.Reports.Accountlist AndAlso r <= Rights.Reports.JobSums)
                f.miNachtdienst.Available = has(Rights.Nightshift.Edit)
                For Each mi In {f.miApoSMS, f.miAbwesenheitskontenBearbeiten, f.miAbwBuchen, f.miFeeGroups, f.miFunktionen, f.miTaetigkeiten, f.miFerien, f.miKVParam, f.miBerechtigungen, f.miImportExport, f.miFirma}
                    mi.Available = admin
                Next
                If logged Then
                    Dim cs = Settings.Settings.Companys(CurrentUser.CompanyID)
                    f.miAbteilungen.Available = admin AndAlso cs.ActivateDepartments
                    f.miResponsibilities.Available = admin AndAlso cs.ActivateResponsibilities
                    f.miResponsibilityList.Available = cs.ActivateResponsibilities
                    f.miBezahltePausen.Available = admin AndAlso cs.BezahltePauseAktiv
                    f.miTimeimport.Available = has(Rights.Echtzeitverwaltung.Import) AndAlso cs.ErfassungsArt = TimeWalker.ErfassungsArt.Echtzeit
                    f.miTimeHistory.Available = Not cs.EchtZeitenAusblenden
                End If

                f.miSettings.Available = GodMode OrElse (logged AndAlso CurrentUser.IsSysAdm)
                f.miSepGodMode.Available = GodMode
                f.miExitGodMode.Available = GodMode

                ' Zähler und Schnellmenü
                f.tsInfo.Visible = logged
                f.tsmiNewMails.Available = logged
                f.tsmiNewRequestsAbsence.Available = has(Rights.Absence.Confirm)
                f.tsmiNewRequestsDeviation.Available = has(Rights.Deviation.Confirm)
                f.tsSplitAdmin.Available = f.tsmiNewRequestsAbsence.Available OrElse f.tsmiNewRequestsDeviation.Available

                f.miQuickmenu.Checked = logged AndAlso CurrentUser.Settings.Main.Quickmenu
                f.tsUserspecificUser.Visible = f.miQuickmenu.Checked
                f.tscUserspecific.Visible = f.miQuickmenu.Checked
                f.miUserspecificUserMitarbeiter.Visible = has(Rights.Member.Manage)
                f.miNoLogout.Checked = logged AndAlso CurrentUser.Settings.Main.NoLogout
                f.tsDienstplanDisplay.Visible = logged AndAlso Query.Firma.GetModules(CurrentUser.CompanyID).PlannerDisplay

                ' Statusleiste
                f.tsUser.Text = If(logged, $"{CurrentUser.Name} ({CurrentUser.Username})", "Nicht angemeldet.")
                f.tsAktuellerBetrieb.Text = If(logged, $"Betrieb {CurrentUser.CompanyID}: {CurrentUser.CompanyName}", $"Betriebs-Nr. {Base.Database.Database.CompanyID}")
            Finally
                f.IsReloading = False
            End Try
        End Sub

        ''' <summary>
        ''' Adminmodus ein oder aus. Aus nimmt auch dem angemeldeten Benutzer die Administrator- und
        ''' Managerrollen bis zur nächsten Anmeldung.
        ''' </summary>
        Public Sub RaiseToGod(raise As Boolean)
            GodMode = raise
            If Not raise Then
                CurrentUser.IsAdmin = False
                CurrentUser.IsAdminNow = False
                CurrentUser.IsSysAdm = False
            End If
            RefreshInterface()
        End Sub

        ''' <summary>
        ''' Öffnet nach der Anmeldung die Fenster, die der Benutzer zum Autostart gewählt hat, über
        ''' ihre Menüeinträge.
        ''' </summary>
        Public Sub AutostartChildForms()
            For Each entry In CurrentUser.Settings.GetAutostartList
                Select Case entry
                    Case "Terminal" : MDIParent.miTerminal.PerformClick()
                    Case "Kalender" : MDIParent.miKalender.PerformClick()
                    Case "MissingEmployees" : MDIParent.tsMissingEmployees.PerformClick()
                End Select
            Next
        End Sub

    End Module
End Namespace
