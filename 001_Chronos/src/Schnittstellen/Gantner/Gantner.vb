' Exchanges data with a booking terminal through semicolon-separated files whose paths are set per
' company. Import turns every line into a booking and sends it as an attendance with an unknown
' KoGe under the company token, then deletes the file. Import makes up to two passes, so a file
' that appears again within 1.5 seconds of the delete is also handled. Export writes a "1012"
' header and two lines per employee with a card number, numbered by a running counter.
Namespace Schnittstellen.Gantner
Public Module Gantner

    ''' <summary>
    ''' Returns True when any line was read across both passes. Silent only hides the
    ''' missing-directory and missing-file messages.
    ''' </summary>
    Public Function Import(CompanyID As Integer, Silent As Boolean) As Boolean
        Dim strImportPath As String = Settings.Companys(CompanyID).GatImportPath
        If Not IO.Directory.Exists(IO.Path.GetDirectoryName(strImportPath)) Then
            If Not Silent Then ShowMessage.Information("Importverzeichnis existiert nicht.")
            Return False
        Else
            If Not IO.File.Exists(strImportPath) Then
                If Not Silent Then ShowMessage.Information("Keine (neuen) Daten gefunden.")
                Return False
            Else
                Dim Buchungen As New List(Of Buchung)
                For x% = 0 To 1 'Doppelter Vorgang, um zu gewährleisten, dass keine Datei übersehen wurde (passiert sehr selten)
                    ' Taken before the wait, so the range below holds only the lines read in this
                    ' pass.
                    Dim Bereits As Integer = Buchungen.Count
                    If x% = 1 Then
                        Threading.Thread.Sleep(1500)
                        ' The first pass deleted the file, so a file found here was written again
                        ' during the wait.
                        If Not IO.File.Exists(strImportPath) Then Exit For
                    End If
                    Try
                        Using sr As New IO.StreamReader(strImportPath, Text.Encoding.UTF8)
                            While Not sr.EndOfStream
                                ' Trailing semicolons are removed before splitting. Each line
                                ' needs at least eight fields: fields 7, 6 and 2 go into the
                                ' booking, and a shorter line throws and ends the import through
                                ' the catch.
                                Dim Res As String = sr.ReadLine().TrimEnd(";"c)
                                Dim splits As String() = Res.Split(";"c)
                                ' Unlike the comma-separated import, no line is filtered out.
                                Buchungen.Add(New Buchung(splits(7), splits(6), splits(2)))
                            End While
                        End Using
                    Catch ex As Exception
                        ShowMessage.Exception(ex, "Fehler beim Lesen der Importdatei. Import abgebrochen.")
                        Return False
                    End Try

                    If Buchungen.Count > Bereits Then
                        Dim dtFirma As DataTable = Query.Firma.GetFirma(CompanyID)
                        If dtFirma.HasRows Then
                            ' The token is column 15 of the company row. An empty token returns
                            ' before the delete, so the file stays for a later run.
                            Dim FirmenToken As String = dtFirma.Rows(0)(15).ToString
                            If FirmenToken = String.Empty Then
                                ShowMessage.Information("Bitte zuerst einen Firmentoken anlegen. (Unter 'Verwaltung'->'Einstellungen'->'Betrieb')")
                                Return False
                            Else
                                Try
                                    For Each buchung In Buchungen.GetRange(Bereits, Buchungen.Count - Bereits)
                                        ' These lines carry no KoGe, so every booking is sent as
                                        ' unknown.
                                        Query.Terminal.SetExtEchtzeitBuchung(FirmenToken, buchung.ExtUserID, buchung.DateTime, Query.Terminal.KoGe.unbekannt, Enums.GrundID.Anwesend)
                                    Next
                                Catch ex As Exception
                                    ShowMessage.Exception(ex, "Fehler beim Importieren der Buchungen. Import abgebrochen.")
                                    Return False
                                End Try
                            End If
                        End If
                    End If

                    Try
                        ' Reached only after every send of this pass succeeded; a send error
                        ' returns early and keeps the file.
                        IO.File.Delete(strImportPath)
                    Catch ex As Exception
                        ShowMessage.Exception(ex, "Importdatei konnte nicht gelöscht werden. Bitte kontaktieren Sie den ApoTimer-Support.")
                        Return False
                    End Try

                Next x
                ' The number covers both passes.
                ShowMessage.Information("Datei(en) verarbeitet: Es wurden " + Buchungen.Count.ToString + " Buchungen importiert. ")
                Return (Buchungen.Count > 0)
            End If
        End If
    End Function

    Public Sub Export(CompanyID As Integer)
        Dim strExportPath As String = Settings.Companys(CompanyID).GatExportPath
        If IO.Directory.Exists(IO.Path.GetDirectoryName(strExportPath)) = False Then
            ShowMessage.Information("Exportverzeichnis existiert nicht.") : Exit Sub
        End If
        If IO.File.Exists(strExportPath) Then
            Try
                ' The old file must go first; if it cannot be deleted nothing new is written.
                IO.File.Delete(strExportPath)
            Catch ex As Exception
                ShowMessage.Information("Exportdatei existiert bereits und konnte nicht gelöscht werden." + Environment.NewLine + "Details: " + ex.Message) : Exit Sub
            End Try
        End If

        Dim Personendaten As DataTable = Query.Mitarbeiter.GetMemberList(CompanyID, False, False)
        If Personendaten.HasRows Then
            Dim strOtputString As New Text.StringBuilder

            'ZKSoll.Cvs
            strOtputString.AppendLine(CStr(1012) & ";")

            'Daten:
            'KARTEN  1010;2;Vorname;Name;;0000000001;0;0;;;;;;;;;;;
            'BM      1020;2;Ausw.; ;0
            Dim Counter As Integer = 0
            For Each row As DataRow In Personendaten.Rows
                ' Employees with an empty or "0" card number are skipped and do not advance the
                ' counter.
                If row(1).ToString = "0" OrElse row(1).ToString = String.Empty Then Continue For
                ' The counter numbers both lines of the same employee. With two employees the
                ' numbers are 1 and 2.
                Counter += 1
                ' The 1010 line holds the counter, column 0 and the name as column 9, a space,
                ' then column 8, followed by fixed fields.
                strOtputString.AppendLine(CStr(1010) & ";" & Counter.ToString & ";" & row(0).ToString & ";" & row(9).ToString + " " + row(8).ToString & ";;0;0;;;;;;;;;;;")
                ' The 1020 line links the same counter to the card number from column 1, with the
                ' fixed value "01".
                strOtputString.AppendLine(CStr(1020) & ";" & Counter.ToString & ";" & row(1).ToString & ";01;")
            Next

            Try
                ' Written as UTF-8, and without a closing row.
                IO.File.WriteAllText(strExportPath, strOtputString.ToString, Text.Encoding.UTF8)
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
