Imports System.Drawing
Imports System.Drawing.Imaging
Imports Base
Imports Base.Extensions
Imports Base.ShowMessage

Module mdlPubFunc
    ''' <summary>
    ''' Captures the screen area under the form's bounds, so any window covering the form is
    ''' captured too. The image is scaled, placed on the clipboard and returned; on failure a
    ''' message is shown and a resource image is returned instead.
    ''' </summary>
    Public Function MakeScreenshot(f As System.Windows.Forms.Form, Optional Zoomfactor As Double = 1) As Bitmap
        Try
            Dim screen = New Bitmap(f.Size.Width, f.Size.Height)
            Using gr = Graphics.FromImage(screen)
                gr.CopyFromScreen(f.Location, New Point(0, 0), f.Size, CopyPixelOperation.SourceCopy)
            End Using
            ' The Double products are converted to Integer with banker's rounding, so 801 × 1.5 =
            ' 1201.5 becomes 1202.
            Dim resized = screen.ResizeImage(New Size(screen.Size.Width * Zoomfactor, screen.Height * Zoomfactor), True)
            ' Disposes the unscaled bitmap only when a different one came back, so the returned
            ' bitmap is never a disposed one.
            If resized IsNot screen Then screen.Dispose()
            screen = resized
            ' Clipboard access needs an STA thread; otherwise it throws and the catch path runs.
            Windows.Forms.Clipboard.SetImage(screen) 'Screenshot in Zwischenablage übertragen
            Return screen
        Catch ex As Exception
            Exception(ex, "Screenshot konnte nicht erzeugt werden.")
            Return My.Resources.ApoM_Icons.emblem_unreadable
        End Try
    End Function

    Public Function GetCurrentUsedNETFramework() As String
        Return Environment.Version.ToString()
    End Function

    ''' <summary>
    ''' Scans every row without stopping, so the last row whose column 0 equals the ID wins. Column
    ''' 2 of that row is returned, or "kein Grund" when nothing matches.
    ''' </summary>
    Public Function getGrundName(ByVal intGrundID As Integer, dt As DataTable) As String
        Dim strGrund = "kein Grund"

        For i As Integer = 0 To dt.Rows.Count - 1 Step 1
            If CInt(dt.Rows.Item(i).Item(0)) = intGrundID Then
                strGrund = CStr(dt.Rows(i).Item(2).ToString)
            End If
        Next

        Return strGrund
    End Function

#Region "Waiting"

    ''' <summary>
    ''' Sleeps in 50 ms slices with DoEvents in between to keep the UI responsive; for example, 180
    ''' ms gives 3 slices (150 ms) plus a final 30 ms sleep. DoEvents can run other event handlers
    ''' meanwhile.
    ''' </summary>
    Public Sub Wait(intMiliseconds As Integer)
        Dim WaitUnit = 50
        'Delay
        If (intMiliseconds \ WaitUnit) > 0 Then
            For i As Integer = 1 To intMiliseconds \ WaitUnit
                System.Threading.Thread.Sleep(WaitUnit)
                Windows.Forms.Application.DoEvents()
            Next
        End If
        ' For negative input the loop is skipped and Sleep gets a negative remainder: -1 waits
        ' indefinitely, and other negatives throw.
        System.Threading.Thread.Sleep(intMiliseconds Mod WaitUnit)
    End Sub
#End Region

#Region "Datatable"

    Public Function DataTable_SelectRows(dt As DataTable, filterstring As String) As DataTable
        Dim dataRows As DataRow() = dt.[Select](filterstring)
        Dim dtFiltered = New DataTable()
        ' Clone copies only the schema; ImportRow then copies each matching row along with its
        ' RowState and values.
        dtFiltered = dt.Clone
        For Each row As DataRow In dataRows
            dtFiltered.ImportRow(row)
        Next
        Return dtFiltered
    End Function

    Public Sub DataTable_Analyze(dt As DataTable)
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            Dim countAdded = 0, countDeleted = 0, countModified = 0, countUnchanged = 0

            ' Deleted rows stay in Rows until AcceptChanges, so they are counted here.
            For Each row As DataRow In dt.Rows
                Select Case row.RowState
                    Case DataRowState.Added
                        countAdded += 1
                    Case DataRowState.Deleted
                        countDeleted += 1
                    Case DataRowState.Modified
                        countModified += 1
                    Case DataRowState.Unchanged
                        countUnchanged += 1
                End Select
            Next

            Information("Datatable has the following rows: " & vbNewLine & vbNewLine &
                "Added:" & vbTab & vbTab & countAdded & vbNewLine &
                "Deleted:" & vbTab & vbTab & countDeleted & vbNewLine &
                "Modified:" & vbTab & vbTab & countModified & vbNewLine &
                "Unchanged:" & vbTab & countUnchanged & vbNewLine & "")

        Else
            Information("Datatable does not exist or has no rows.")
        End If
    End Sub

#End Region

    Public Sub TestEvents()
        Dim raiser As New Class1

        AddHandler raiser.Ev_Event, AddressOf EventHandler
        ' The first raise shows the message; after RemoveHandler the second raise has no handler
        ' and does nothing.
        raiser.CauseSomeEvent()
        RemoveHandler raiser.Ev_Event, AddressOf EventHandler
        raiser.CauseSomeEvent()
    End Sub

    Private Class Class1
        Public Event Ev_Event()

        Sub CauseSomeEvent()
            'Raise the event
            RaiseEvent Ev_Event()
        End Sub
    End Class

    Public Sub EventHandler()
        Base.ShowMessage.Information("EventHandler caught event.")
    End Sub


End Module
