' Drives a terminal window for real-time time recording. It takes the user ID, company ID and
' display name from the current user unless a caller overrides them through the properties, and
' shows them in the header and user bar. Once the form is visible, it hands both IDs to the
' embedded recording control. A timer refreshes the header clock only while the form is active, so
' callers must set the properties before showing the form.
Imports Base

Public Class frmEchtzeitTerminal
    '--------------------------------------------------------------------------------------------
    ' Felder der Formularklasse
    '--------------------------------------------------------------------------------------------
    Private prv_UID As Integer = CurrentUser.UserID
    Private prv_FirmaID As Integer = CurrentUser.CompanyID
    Private prv_Username As String = CurrentUser.Firstname & " " & CurrentUser.Lastname

    '------------------------------------------------------------------------------------------------------------------------
    ' Eigenschaften der Formularklasse
    ' Public Properties
    '------------------------------------------------------------------------------------------------------------------------
    Public Property _UID() As Integer
        ' Mit dieser Eigenschaft wird die Personal_ID übergeben
        Get
            Return prv_UID
        End Get
        Set(ByVal value As Integer)
            prv_UID = value
        End Set
    End Property
    Public Property _FirmaID() As Integer
        ' Mit dieser Eigenschaft wird die Firmen_ID übergeben
        Get
            Return prv_FirmaID
        End Get
        Set(ByVal value As Integer)
            prv_FirmaID = value
        End Set
    End Property
    Public Property _Username() As String
        Get
            Return prv_Username
        End Get
        Set(value As String)
            prv_Username = value
        End Set
    End Property

    '--------------------------------------------------------------------------------------------
    ' Ereignisprozeduren der Formularklasse
    '--------------------------------------------------------------------------------------------
    Private Sub frmEchtzeitTerminal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Grundeinstellungen der Formularklasse prüfen und setzen
        lblHeaderColor.BackColor = ColorTable.Background.Form_Light
        lblHeadertext.BackColor = ColorTable.Background.Form_Light
        lblHeaderHinweis.BackColor = ColorTable.Background.Form_Light
        tsZeitterminal.BackColor = ColorTable.Background.Form_Light

        ' Eigenschaften der Userbar setzen
        tslblUsername.Text = prv_Username
        tslblUsername.ToolTipText = "Mitarbeiter-Nr: " & prv_UID.ToString

        ' Fills the clock right away so the header is not blank until the first tick; the two
        ' literals form one pattern whose month and weekday names follow the current culture.
        lblHeaderHinweis.Text = (Now.ToString("d. MMMM yyyy, dddd" & " - HH:mm:ss"))
    End Sub
    Private Sub frmEchtzeitTerminal_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Passed in Shown, after Load, so values set through the properties before showing the
        ' form reach the recording control.
        EchtzeitErfassung1._FirmaID = prv_FirmaID
        EchtzeitErfassung1._UID = prv_UID
    End Sub
    Private Sub frmEchtzeitTerminal_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' The clock runs only while the form is active; Deactivate stops it again.
        tTime.Enabled = True
    End Sub
    Private Sub frmEchtzeitTerminal_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        tTime.Enabled = False
    End Sub

    Private Sub tTime_Tick(sender As Object, e As EventArgs) Handles tTime.Tick
        lblHeaderHinweis.Text = (Now.ToString("d. MMMM yyyy, dddd" & " - HH:mm:ss"))
    End Sub


    Private Sub tscmdCancel_Click(sender As Object, e As EventArgs) Handles tscmdCancel.Click
        Close()
    End Sub
End Class
