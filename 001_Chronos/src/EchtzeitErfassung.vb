' Books real-time clock-in and clock-out entries for one user from two buttons. The user and
' company IDs come from CurrentUser when the form is created and can be replaced through the
' properties before a button is pressed. Each click handler first reads the user's last booking
' type and refuses another booking of the same type, so 'kommt' and 'geht' must alternate.
' Otherwise it stores a booking with the current time and reason Anwesend, and reports it in the
' status label.
Imports Base.ShowMessage
Public Class EchtzeitErfassung

    ''' <summary>
    ''' Set from CurrentUser when the form is created. Both click handlers book against this value,
    ''' so setting _UID later changes whose bookings are written.
    ''' </summary>
    Private prv_UID As Integer = CurrentUser.UserID
    Private prv_FirmaID As Integer = CurrentUser.CompanyID

    Public Property _UID As Integer
        Get
            Return prv_UID
        End Get
        Set(value As Integer)
            prv_UID = value
        End Set
    End Property

    Public Property _FirmaID As Integer
        Get
            Return prv_FirmaID
        End Get
        Set(value As Integer)
            prv_FirmaID = value
        End Set
    End Property

    Private Sub cmdLogIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogIn.Click
        Using New Base.WaitCursor
            'Eingabefelder deaktivieren
            cmdLogIn.Enabled = False

            'Prüfen, ob bereits eine Kommen-Buchung existiert, dann nicht buchbar.
            If Query.Terminal.mdlQuery_Terminal.GetLastKoGe(prv_UID) = Query.Terminal.mdlQuery_Terminal.KoGe.kommt Then
                Information("Sie sind bereits anwesend. Bitte buchen Sie sich zuerst aus.")
            Else
                ' Now is read once, so the stored booking time and the time shown in the status
                ' label are the same.
                Dim dtNow As DateTime = Now

                'Buchung tätigen.
                If Query.Terminal.mdlQuery_Terminal.SetEchtzeitBuchung(prv_UID, dtNow,
                                                                       Query.Terminal.mdlQuery_Terminal.KoGe.kommt,
                                                                       Enums.GrundID.Anwesend) > -1 Then
                    ' A result of -1 or lower counts as failure. The label then keeps its old text
                    ' and no message is shown.
                    lblStatus.Text = "'Kommt'-Buchung erfolgreich. (" & dtNow.ToString("HH:mm:ss") & ")"
                End If
            End If
            'Eingabefelder wieder aktivieren.
            cmdLogIn.Enabled = True
        End Using
    End Sub

    Private Sub cmdLogOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogOff.Click
        Using New Base.WaitCursor
            'Eingabefelder deaktivieren
            cmdLogOff.Enabled = False

            'Prüfen, ob bereits eine Geht-Buchung existiert, dann nicht buchbar.
            If Query.Terminal.mdlQuery_Terminal.GetLastKoGe(prv_UID) = Query.Terminal.mdlQuery_Terminal.KoGe.geht Then
                Information("Sie sind bereits abwesend. Bitte buchen Sie sich zuerst ein.")
            Else
                Dim dtNow As DateTime = Now

                'Buchung tätigen.
                If Query.Terminal.mdlQuery_Terminal.SetEchtzeitBuchung(prv_UID, dtNow,
                                                                       Query.Terminal.mdlQuery_Terminal.KoGe.geht,
                                                                       Enums.GrundID.Anwesend) > -1 Then
                    lblStatus.Text = "'Geht'-Buchung erfolgreich. (" & dtNow.ToString("HH:mm:ss") & ")"
                End If
            End If
            'Eingabefelder wieder aktivieren.
            cmdLogOff.Enabled = True
        End Using
    End Sub

    Private Sub GetLastSignOfLIfe()
        Using New Base.WaitCursor
        End Using
    End Sub

End Class
