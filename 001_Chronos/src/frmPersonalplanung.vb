' Reads an hourly staffing file chosen by the user, reports each step as a row in the dgReporting
' grid, and uploads the collected hours for the firm's token to the database. The load button
' fills Items and Token. The import button needs both, then passes Items to UploadData. UploadData
' sends them in batches built by GenerateUploadStatement and ends with a validation procedure
' call. Items is emptied only after a successful upload, so pressing import again reports that
' there is no data, while Token stays set.
Imports System.IO
Imports Base
Imports Base.Extensions

Public Class frmPersonalplanung

#Region "Declarations"
    Private Token As String = String.Empty
    ''' <summary>
    ''' Holds one entry per distinct hour from the loaded file, in the order the load handler's
    ''' dictionary enumerates them.
    ''' </summary>
    Private Items As New List(Of SalesPerHourItem)

    ''' <summary>
    ''' One hourly value: the date property carries the hour, and PersCount carries the number read
    ''' from the file's second column.
    ''' </summary>
    Private Class SalesPerHourItem
        Private prv_Date As Date
        Public Property [Date] As Date
            Set(value As Date)
                ' Drops minutes, seconds and fractions so that values for the same hour share one
                ' key; 14:37:12 is stored as 14:00 on the same day.
                prv_Date = value.Date.AddHours(value.Hour)
            End Set
            Get
                Return prv_Date
            End Get
        End Property
        Public Property PersCount As Integer
        Public Sub New(ByVal [date] As Date, ByVal persCount As Integer)
            Me.Date = [date]
            Me.PersCount = persCount
        End Sub
    End Class

    Private Enum enDG
        Image
        Aktion
        Beschreibung
        Anzahl
    End Enum
#End Region


#Region "Form Events"
    Private Sub frmPersonalplanung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.tsMitarbeiter.BackColor = ColorTable.Background.Form_Light
        Me.CompanyIDLabel = tslblFirmaID
    End Sub
    ''' <summary>
    ''' Asks before replacing earlier data, reads the token, lets the user pick a CSV file and
    ''' parses it into Items, logging warnings and a final count to the grid.
    ''' </summary>
    Private Sub tscmdLoad_Click(sender As Object, e As EventArgs) Handles tscmdLoad.Click
        'evtl bereits bestehende Daten dropen
        If Me.Items.Count > 0 Then
            ' Button2 is the default, so pressing Enter keeps the loaded data and leaves the
            ' handler without opening a file.
            If ShowMessage.ShowMessage.Question("Es wurde bereits eine Datei geöffnet.", "Möchten Sie die bereits eingelesenen Daten verwerfen?", MessageButtons.YesNo, MessageDefaultButton.Button2) = DialogResult.Yes Then
                Me.Items.Clear()
                Me.dgReporting.Rows.Clear()
            Else
                Exit Sub
            End If
        End If
        Using New WaitCursor
            Me.tscmdLoad.Enabled = False
            Dim dtFirma As DataTable = Query.Firma.GetFirma(Me.CompanyId)
            If dtFirma.HasRows Then
                'Token holen
                Me.Token = dtFirma.Rows(0)(15).ToString
                ' Without a stored token the file dialog is never shown, and Token stays empty, so
                ' the import handler also refuses to run.
                If Me.Token = String.Empty Then
                    ShowMessage.ShowMessage.Information("Es wurde kein Token für den Betrieb hinterlegt. Erstellen Sie zuerst einen FirmenToken unter Verwaltung -> Einstellungen -> Stammdaten.")
                Else
                    'Datei mit Personalanforderung öffnen
                    Dim ofDialog As New OpenFileDialog With {.Filter = "csv-Dateien (*.csv)|*.csv"}
                    If ofDialog.ShowDialog(Me) = DialogResult.OK Then
                        Dim row As DataGridViewRow = dgReporting.Rows(dgReporting.Rows.Add)
                        row.Cells(0).Value = My.Resources.ApoM_Icons.document_open
                        row.Cells(1).Value = "Datei öffnen"
                        row.Cells(2).Value = "Datei wird gelesen..."

                        If Not ofDialog.CheckFileExists Then
                            ShowMessage.ShowMessage.Information("Datei wurde nicht gefunden.")
                        Else
                            'Datei enthält semikolon-separierte Datum/Stunde- und Personalanforderung-Spalten.
                            Dim lines As New Dictionary(Of Date, SalesPerHourItem)
                            ' Each kind of skipped line, too old or in the future, is reported
                            ' only once per file, however many lines it affects.
                            Dim isWarned_Past As Boolean = False
                            Dim isWarned_Future As Boolean = False
                            'Import beschränken auf max. 2 Jahre vergangenheit
                            Dim years_AllowedToGoBack As Int16 = 2

                            Dim fs As FileStream = ofDialog.OpenFile
                            Using sw As New StreamReader(fs)
                                While Not sw.EndOfStream
                                    Dim line As String = sw.ReadLine()
                                    Try
                                        Dim cols As String() = line.Split(";"c)
                                        ' Lines that do not split into exactly two fields, or
                                        ' whose fields fail to parse, are skipped without any
                                        ' message; only an exception writes an import-error row.
                                        If cols.Count = 2 Then
                                            Dim col_Date As Date = Date.MinValue, col_Hour As Integer = 0
                                            ' The first field may be any date and time the current
                                            ' culture parses, and its hour becomes the item's
                                            ' hour; the second field is the integer stored as
                                            ' PersCount.
                                            If DateTime.TryParse(cols(0).Trim,
                                                                 col_Date) AndAlso
                                               Integer.TryParse(cols(1).Trim,
                                                                col_Hour) Then
                                                ' The lower bound is today's midnight minus two
                                                ' years, while the upper bound is the current
                                                ' moment, so an hour later today counts as future
                                                ' and is dropped.
                                                If col_Date < Now.Date.AddYears(-years_AllowedToGoBack) Then
                                                    If Not isWarned_Past Then
                                                        row = dgReporting.Rows(dgReporting.Rows.Add)
                                                        row.Cells(0).Value = My.Resources.ApoM_Icons.dialog_warning
                                                        row.Cells(1).Value = "Datei öffnen"
                                                        row.Cells(2).Value = "Daten älter als " & years_AllowedToGoBack.ToString & " Jahre wurden ignoriert."
                                                        isWarned_Past = True
                                                    End If
                                                    Continue While

                                                ElseIf col_Date > Now Then
                                                    If Not isWarned_Future Then
                                                        row = dgReporting.Rows(dgReporting.Rows.Add)
                                                        row.Cells(0).Value = My.Resources.ApoM_Icons.dialog_warning
                                                        row.Cells(1).Value = "Datei öffnen"
                                                        row.Cells(2).Value = "Daten in der Zukunft wurden ignoriert."
                                                        isWarned_Future = True
                                                    End If
                                                    Continue While
                                                End If

                                                Dim item As New SalesPerHourItem(col_Date, col_Hour)
                                                ' A later line for the same hour replaces the
                                                ' earlier one, so the last occurrence in the file
                                                ' wins.
                                                If Not lines.ContainsKey(item.Date) Then
                                                    lines.Add(item.Date, item)
                                                Else
                                                    lines.Item(item.Date) = item
                                                End If
                                            End If
                                        End If
                                    Catch ex As Exception
                                        row = dgReporting.Rows(dgReporting.Rows.Add)
                                        row.Cells(0).Value = My.Resources.ApoM_Icons.dialog_warning
                                        row.Cells(1).Value = "Datei öffnen"
                                        row.Cells(2).Value = "Importfehler von: '" & line & "'"
                                    End Try
                                End While
                            End Using

                            ' Items was either empty or cleared with the user's consent above, so
                            ' here it receives only this file's hours.
                            For Each ln As KeyValuePair(Of Date, SalesPerHourItem) In lines
                                Me.Items.Add(ln.Value)
                            Next

                            row = dgReporting.Rows(dgReporting.Rows.Add)
                            row.Cells(1).Value = "Datei öffnen"
                            row.Cells(2).Value = " Datensätze gelesen."
                            row.Cells(3).Value = Me.Items.Count.ToString
                            row.Cells(0).Value = My.Resources.ApoM_Icons.dialog_apply
                            dgReporting.SelectLastRow
                            dgReporting.ClearSelection()
                        End If
                    End If
                End If
            End If
            ' Reached on every path through the handler that does not throw, including a missing
            ' token and a cancelled dialog.
            Me.tscmdLoad.Enabled = True
        End Using

    End Sub

    ''' <summary>
    ''' Both guards below ensure that UploadData gets a token and a non-empty array.
    ''' </summary>
    Private Sub tscmdImport_Click(sender As Object, e As EventArgs) Handles tscmdImport.Click
        If Me.Token = String.Empty Then
            ShowMessage.ShowMessage.Information("Bitte zuerst Daten öffnen.")
            Exit Sub
        End If

        If Me.Items.Count = 0 Then
            ShowMessage.ShowMessage.Information("Keine Daten zum Importieren vorhanden.")
            Exit Sub
        End If

        Using New WaitCursor
            Me.tscmdImport.Enabled = False
            Dim row As DataGridViewRow = dgReporting.Rows(dgReporting.Rows.Add)
            row.Cells(1).Value = "Importieren"
            row.Cells(2).Value = " Datensätze importieren..."
            row.Cells(3).Value = Me.Items.Count.ToString
            row.Cells(0).Value = My.Resources.ApoM_Icons.document_save
            dgReporting.SelectLastRow
            dgReporting.ClearSelection()

            ' On failure the button is re-enabled and Items is kept, so the user can retry the
            ' same data.
            If Not UploadData(Me.Token, Items.ToArray) Then
                Me.tscmdImport.Enabled = True
                Exit Sub
            End If

            row = dgReporting.Rows(dgReporting.Rows.Add)
            row.Cells(1).Value = "Importieren"
            row.Cells(2).Value = " Datensätze importiert."
            row.Cells(3).Value = Me.Items.Count.ToString
            row.Cells(0).Value = My.Resources.ApoM_Icons.dialog_apply
            dgReporting.SelectLastRow
            dgReporting.ClearSelection()
            ' UploadData returns False after a failed upload, so the items are cleared only
            ' after a successful upload.
            Items.Clear()

            Me.tscmdImport.Enabled = True
        End Using

    End Sub

#End Region

    ''' <summary>
    ''' Sends items in statements of at most 500 rows, moving the progress bar after each, then runs
    ''' sp_SalesPerHourValidation for the token. It returns False as soon as a command reports
    ''' failure, or when anything throws, in which case the exception is shown. The progress bar is
    ''' hidden in every case.
    ''' </summary>
    Private Function UploadData(ByVal token As String,
                                ByVal items As SalesPerHourItem()) As Boolean
        Dim idxDeclaration As Integer = 0
        Dim idxData As Integer = 0
        Dim sw As Stopwatch = Stopwatch.StartNew
        Me.pbProgress.Value = 0
        Me.pbProgress.Maximum = items.Count
        Me.pbProgress.Visible = True

        Try
#Region "upload items"
            While idxData < items.Count
                ' GenerateUploadStatement advances idxData through its ByRef parameter; with 1234
                ' items the loop runs three times, leaving idxData at 500, 1000 and then 1234.
                Dim sql As String = GenerateUploadStatement(items, idxData)
                Using cmd As New Database.DBCommand(sql, Database.Database.Connection)
                    cmd.AddParameter("T", Database.DBDataType.String, token)
                    If Not DBActions.ExecNonQueryAsync(cmd, idxDeclaration, System.Reflection.MethodBase.GetCurrentMethod.Name) Then Return False
                End Using
                Me.pbProgress.Value = idxData
                Me.pbProgress.Refresh()
                ' A fixed 100 ms pause per batch; with 1234 items this adds about 0.3 seconds.
                System.Threading.Thread.Sleep(100)
            End While

            ' Milliseconds divided by 1000 give seconds as a Double; the stopwatch is then
            ' restarted so the next log line times only the validation call.
            Zensavan.WriteLine("PersonalPlanning.UploadItems import finished. (duration: " & (sw.ElapsedMilliseconds / 1000) & " sec)", Zensavan.LineTypes.Warning)
            sw.Reset()
            sw.Start()
#End Region

#Region "data validation"
            ' Runs once after all batches with the same token, so the procedure sees the complete
            ' upload.
            Using cmd As New Database.DBCommand("CALL sp_SalesPerHourValidation(@T);", Database.Database.Connection)
                cmd.AddParameter("T", Database.DBDataType.String, token)
                If Not DBActions.ExecNonQueryAsync(cmd, idxDeclaration, System.Reflection.MethodBase.GetCurrentMethod.Name) Then Return False
            End Using
            sw.Stop()
            Zensavan.WriteLine("PersonalPlanning.UploadItems validation finished. (duration: " & (sw.ElapsedMilliseconds / 1000) & " sec)", Zensavan.LineTypes.Warning)
#End Region
        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Fehler beim Importieren.")
            Return False
        Finally
            Me.pbProgress.Visible = False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Builds one INSERT for the items from currentIndex up to 500 rows further or the array's end,
    ''' and leaves currentIndex on the first item it did not include.
    ''' </summary>
    Private Function GenerateUploadStatement(ByVal items As SalesPerHourItem(),
                                             ByRef currentIndex As Integer) As String

        Dim idx_end As Integer = currentIndex + 500
        'General Query
        Dim sql As String = "INSERT INTO salesperhour_imp (FirmaToken, date, hour, amount) VALUES "

        ' After the loop completes, its counter holds the upper bound plus one, that is
        ' Math.Min(idx_end, items.Count). For example, starting at 1000 with 1234 items it covers
        ' 1000 to 1233 and leaves 1234.
        For currentIndex = currentIndex To Math.Min(idx_end, items.Count) - 1
            ' The header ends with "VALUES ", so the first tuple gets no comma and each later one
            ' does.
            If sql.EndsWith(")") Then sql &= ","
            ' Every tuple reuses the single @T parameter for the token; day and hour come from the
            ' truncated date as separate columns, and PersCount goes into amount.
            sql &= "(@T," &
                "'" & items(currentIndex).Date.ToString("yyyy-MM-dd") & "'," &
                items(currentIndex).Date.Hour.ToString & "," &
                items(currentIndex).PersCount.ToString & ")"
        Next

        ' When a row with the same key already exists, only its amount is overwritten with the
        ' newly sent value.
        sql &= " ON DUPLICATE KEY UPDATE amount = VALUES(amount);"

        Return sql
    End Function


End Class
