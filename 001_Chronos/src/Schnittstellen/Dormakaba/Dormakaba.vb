' Exchanges data with a booking terminal through two comma-separated files whose paths are set per
' company. Import reads booking lines, keeps those whose code field starts with "B", sends them as
' attendance bookings under the company token and deletes the file. Import makes up to two passes,
' so a file written again shortly after the first delete is also picked up. Export writes every
' employee with a card number into a fixed layout: a header row, one row per employee and a
' closing check row.
Namespace Schnittstellen.Dormakaba
Module Dormakaba

    Public Const DefaultImportPath As String = "C:\BCE\trans\Booking.dat"
    Public Const DefaultExportPath As String = "C:\BCE\trans\Personal.dat"

    ''' <summary>
    ''' Returns True when any booking line matched across both passes. Silent hides only the two
    ''' early "nothing to do" messages; read, send and delete errors and the final summary are
    ''' always shown.
    ''' </summary>
    Public Function Import(CompanyID As Integer, Silent As Boolean) As Boolean
        Dim strImportPath As String = Settings.Companys(CompanyID).DorImportPath
        If Not IO.Directory.Exists(IO.Path.GetDirectoryName(strImportPath)) Then
            If Not Silent Then ShowMessage.Information("Importverzeichnis existiert nicht.")
            Return False
        Else
            If Not IO.File.Exists(strImportPath) Then
                If Not Silent Then ShowMessage.Information("Keine (neuen) Daten gefunden.")
                Return False
            Else
                Dim Buchungen As New List(Of Buchung)
                ' Every pass ends by deleting the file, so the second pass only finds a file that
                ' was written again during the 1.5 second wait.
                For x% = 0 To 1 'Doppelter Vorgang, um zu gewährleisten, dass keine Datei übersehen wurde (passiert sehr selten)
                    If x% = 1 Then
                        Threading.Thread.Sleep(1500)
                        If Not IO.File.Exists(strImportPath) Then Exit For
                    End If
                    ' Marks where this pass's bookings start in the shared list, so that only they
                    ' are sent below.
                    Dim intBereits As Integer = Buchungen.Count
                    Try
                        Using sr As New IO.StreamReader(strImportPath, Text.Encoding.UTF8)
                            While Not sr.EndOfStream
                                ' Trailing commas are removed before splitting, so a line ending
                                ' in "," gives no empty last field.
                                Dim Res As String = sr.ReadLine().TrimEnd(","c)
                                Dim splits As String() = Res.Split(","c)
                                'Zeit, Ort, Kennung, Person   'Ohne Spaltennamen, z.B:  20200904073000,34,B001,1003
                                If splits(2).Length >= 2 AndAlso splits(2).Substring(0, 1).ToUpper = "B" Then
                                    Dim _Buchung As New Buchung("0", splits(3), splits(0))
                                    _Buchung.KoGe = Integer.Parse(splits(2).Substring(1))
                                    Buchungen.Add(_Buchung)
                                End If
                            End While
                        End Using
                    Catch ex As Exception
                        ShowMessage.Exception(ex, "Fehler beim Lesen der Importdatei. Import abgebrochen.")
                        Return False
                    End Try
                    If Buchungen.Count > intBereits Then
                        Dim dtFirma As DataTable = Query.Firma.GetFirma(CompanyID)
                        If dtFirma.HasRows Then
                            ' The token is column 15 of the company row. If it is empty the import
                            ' stops before the delete, so the file is left for a later run.
                            Dim FirmenToken As String = dtFirma.Rows(0)(15).ToString
                            If FirmenToken = String.Empty Then
                                ShowMessage.Information("Bitte zuerst einen Firmentoken anlegen. (Unter 'Verwaltung'->'Einstellungen'->'Betrieb')")
                                Return False
                            Else
                                Try
                                    For Each buchung In Buchungen.GetRange(intBereits, Buchungen.Count - intBereits)
                                        Query.Terminal.SetExtEchtzeitBuchung(FirmenToken, buchung.ExtUserID, buchung.DateTime, buchung.KoGe, Enums.GrundID.Anwesend)
                                    Next
                                Catch ex As Exception
                                    ShowMessage.Exception(ex, "Fehler beim Importieren der Buchungen. Import abgebrochen.")
                                    Return False
                                End Try
                            End If
                        End If
                    End If
                    ' The file is deleted only after all of this pass's bookings were sent; a
                    ' failed send returns early and leaves the file in place.
                    Try
                        IO.File.Delete(strImportPath)
                    Catch ex As Exception
                        ShowMessage.Exception(ex, "Importdatei konnte nicht gelöscht werden. Bitte kontaktieren Sie den ApoTimer-Support.")
                        Return False
                    End Try
                Next x
                ' The count covers both passes.
                ShowMessage.Information("Datei(en) verarbeitet: Es wurden " + Buchungen.Count.ToString + " Buchungen importiert. ")
                Return (Buchungen.Count > 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Any existing export file is removed first, so a failed delete stops the export instead of
    ''' writing over the old content.
    ''' </summary>
    Public Sub Export(CompanyID As Integer)
        Dim strExportPath As String = Settings.Companys(CompanyID).DorExportPath
        If IO.Directory.Exists(IO.Path.GetDirectoryName(strExportPath)) = False Then
            ShowMessage.Information("Exportverzeichnis existiert nicht.") : Exit Sub
        End If
        If IO.File.Exists(strExportPath) Then
            Try
                IO.File.Delete(strExportPath)
            Catch ex As Exception
                ShowMessage.Information("Exportdatei existiert bereits und konnte nicht gelöscht werden." + Environment.NewLine + "Details: " + ex.Message) : Exit Sub
            End Try
        End If

        Dim Personendaten As DataTable = Query.Mitarbeiter.GetMemberList(CompanyID, False, False)
        If Personendaten.HasRows Then
            ' The header carries the current time with "00" appended to the seconds, record
            ' version 001, an empty client field and the ISO8859-1 code page, which matches the
            ' encoding used for writing.
            Dim strOtputString As New Text.StringBuilder

            'Kopfsatz:
            'Kopfsatz,Zeit,Satzversion,Mandant,CodePage
            strOtputString.AppendLine(ExportRowTypes.Kopfsatz.GetEnumDescription + "," + Now.ToString("yyyyMMddHHmmss00") + ",001,,ISO8859-1")

            'Daten:
            'Karten-Stammdaten,Hausnummer,Chip-Nr,Bemerkung,Name,Austrittsdatum,Eintrittsdatum"
            Dim Counter As Integer = 0
            For Each row As DataRow In Personendaten.Rows
                ' Employees without a card number (column 1 empty or "0") are left out and not
                ' counted.
                If row(1).ToString = "0" OrElse row(1).ToString = String.Empty Then Continue For
                Counter += 1
                ' The name is quoted as column 9, a space, then column 8. Dates get "0000" in
                ' place of the time. Column 25 is written only when it is later than 1 January
                ' 1900, otherwise as twelve zeros, so an empty date stored as 1900-01-01 gives
                ' "000000000000".
                strOtputString.AppendLine(ExportRowTypes.Karten_Stammdaten.GetEnumDescription + "," + row(1).ToString + ",," + row(2).ToString + "," + row(0).ToString + ",""" + row(9).ToString + " " + row(8).ToString + """," + CDate(row(22)).ToString("yyyyMMdd0000") + "," + If(CDate(row(25)) > #1/1/1900#, CDate(row(25)).ToString("yyyyMMdd0000"), "000000000000") + ",,,,,,""0.00"",""0.00"",""0.00"",""0.00"",""0.00"",""0.00"",""0.00"",""0.00""")
            Next

            'Abschlusszeile:
            strOtputString.AppendLine(ExportRowTypes.PruefSatz.GetEnumDescription + "," + Now.ToString("yyyyMMddHHmmss00") + "," + (Counter + 1).ToString)

            Try
                ' Code page 28591 is ISO-8859-1, as announced in the header. The closing row holds
                ' Counter + 1, for example 4 after three employees.
                IO.File.WriteAllText(strExportPath, strOtputString.ToString, Text.Encoding.GetEncoding(28591))
                ' Opens the written file only while a debugger is attached.
                If Debugger.IsAttached Then Process.Start(strExportPath)
                ShowMessage.Information(Counter.ToString + " Mitarbeiter erfolgreich exportiert/aktualisiert.")
            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Schreiben der Exportdatei.")
            End Try
        Else
            ShowMessage.Information("Keine Mitarbeiter zum Exportieren gefunden.")
        End If

    End Sub

End Module
End Namespace
