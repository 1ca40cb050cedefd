' Supporting types for a planning form: a column header that pairs a label with a date-keyed text
' box, enums for colour modes, grid columns, units and sort orders, a loader for real-time status,
' and a per-user store of planned times. UsersPlannedTime holds two outer hashtables keyed by user
' ID, each mapping to an inner hashtable of PlannedTime keyed by entry ID. The sum methods add the
' hour values found in those inner tables.
Imports System.ComponentModel

Partial Public Class frmDienstplanV2
    Inherits ATFormEx

    Partial Friend Class ColumnHeaderInfo

        ''' <summary>
        ''' The date is stored both as the text box Key and as DateTime, so a header can be matched
        ''' to its column by date.
        ''' </summary>
        Sub New(lbl As Label, txt As DataTextbox, [date] As Date)
            Label = lbl
            Me.DataTextbox = txt
            Me.DataTextbox.Key = [date]
            DateTime = [date]
        End Sub

        ''' <summary>
        ''' Disposes both controls, so the header must not be used afterwards.
        ''' </summary>
        Sub Dispose()
            Label.Dispose()
            Me.DataTextbox.Dispose()
        End Sub
    End Class

    Public Enum enColor
        Funktion
        Name
        <Description("Tätigkeit")>
        Taetigkeit
    End Enum

    ''' <summary>
    ''' Default values give each grid column an index from 0 (fgID) to 12 (AutoTablesBeginn).
    ''' </summary>
    Friend Enum enDG
        fgID
        fID
        mFarbe
        Foto
        mID
        Kuerzel
        EchtzeitStatus
        Name
        FarbeFunktion
        Funktion
        Abteilung
        SumHours
        AutoTablesBeginn
    End Enum

    Friend Enum enUnit
        <Description("Stunde")>
        Hour
        <Description("Tag")>
        Day
    End Enum

    ''' <summary>
    ''' Each Description gives the display text for that sort order.
    ''' </summary>
    Private Enum enSort
        <Description("Abt, Fkt, Name")>
        Abt_Fkt_Name
        <Description("Abt, Name, Fkt")>
        Abt_Name_Fkt
        <Description("Fkt, Abt, Name")>
        Fkt_Abt_Name
        <Description("Fkt, Name, Abt")>
        Fkt_Name_Abt
        <Description("Name, Abt, Fkt")>
        Name_Abt_Fkt
        <Description("Name, Fkt, Abt")>
        Name_Fkt_Abt
    End Enum

    ''' <summary>
    ''' The real-time menu items are shown only for companies whose capture mode is Echtzeit. The
    ''' background work runs only when the menu option is also checked; otherwise any existing
    ''' status is cleared. Exceptions from this Async Sub do not reach the caller.
    ''' </summary>
    Private Async Sub LoadEchtzeitStatusAsync()
        Dim showEchtzeit As Boolean = Settings.Settings.Companys(CompanyId).ErfassungsArt = TimeWalker.ErfassungsArt.Echtzeit
        miEchtzeit.Available = showEchtzeit
        miEchtzeitSplitter.Available = showEchtzeit
        If showEchtzeit AndAlso mickShowEchtzeitStatus.Checked Then
            Await Task.Run(AddressOf botm_DoWork)
        Else
            EchtzeitStatus.Clear()
            Return
        End If
    End Sub

    Private Class UsersPlannedTime
        Private ReadOnly TurnusZeiten As Hashtable = New Hashtable
        Private ReadOnly SollZeiten As Hashtable = New Hashtable

        ''' <summary>
        ''' Returns 0 for a user that has no entry; otherwise it adds the hour values of all of that
        ''' user's entries.
        ''' </summary>
        Public Function TurnusZeitSum(UID As Integer) As Decimal
            If TurnusZeiten.ContainsKey(UID) Then
                Dim result As Decimal = 0D
                For Each zeit As PlannedTime In DirectCast(TurnusZeiten(UID), Hashtable).Values
                    result += zeit.Value
                Next
                Return result
            Else
                Return 0D
            End If
        End Function

        Public Function SollZeitSum(UID As Integer) As Decimal
            If SollZeiten.ContainsKey(UID) Then
                Dim result As Decimal = 0D
                For Each zeit As PlannedTime In DirectCast(SollZeiten(UID), Hashtable).Values
                    result += zeit.Value
                Next
                Return result
            Else
                Return 0D
            End If
        End Function

        ''' <summary>
        ''' Creates both inner tables for the user. Calling it again keeps the existing tables.
        ''' </summary>
        Public Sub Add(UID As Integer)
            If Not TurnusZeiten.ContainsKey(UID) Then TurnusZeiten.Add(UID, New Hashtable)
            If Not SollZeiten.ContainsKey(UID) Then SollZeiten.Add(UID, New Hashtable)
        End Sub

        ''' <summary>
        ''' If an entry ID already exists for the user, the first entry is kept and the new one is
        ''' ignored.
        ''' </summary>
        Public Sub AddTurnusZeit(UID As Integer, timeItem As PlannedTime)
            Add(UID)
            If Not CType(TurnusZeiten.Item(UID), Hashtable).ContainsKey(timeItem.ID) Then
                CType(TurnusZeiten.Item(UID), Hashtable).Add(timeItem.ID, timeItem)
            End If
        End Sub

        Public Sub AddSollZeit(UID As Integer, timeItem As PlannedTime)
            Add(UID)
            If Not CType(SollZeiten.Item(UID), Hashtable).ContainsKey(timeItem.ID) Then
                CType(SollZeiten.Item(UID), Hashtable).Add(timeItem.ID, timeItem)
            End If
        End Sub

        ''' <summary>
        ''' Each inner table is emptied before the outer tables are cleared.
        ''' </summary>
        Public Sub Clear()
            For Each o As Hashtable In TurnusZeiten.Values
                o.Clear()
            Next
            TurnusZeiten.Clear()
            For Each o As Hashtable In SollZeiten.Values
                o.Clear()
            Next
            SollZeiten.Clear()
        End Sub
    End Class

    Private Class PlannedTime
        Public ReadOnly Property ID As String
        Public ReadOnly Property [Date] As Date
        Public ReadOnly Property BeginTime As Date
        Public ReadOnly Property EndTime As Date
        Public ReadOnly Property Value As Decimal

        Sub New(id As String, beginTime As Date, endTime As Date)
            Me.ID = id
            Me.BeginTime = beginTime
            Me.EndTime = endTime
            Me.Date = beginTime.Date
            ' The value is in hours: 08:00 to 16:30 is 510 minutes, and 510 / 60 gives 8.5. An end
            ' time before the begin time gives a negative value.
            Value = CDec(DateDiff(DateInterval.Minute, beginTime, endTime) / 60)
        End Sub
    End Class

End Class
